' Describes one downloadable file through its ID, name, size, URL and a target-blank flag. The
' three constructors fill these fields in that order.
Namespace Entities
<Serializable>
Public Class ProductDownloadItem

#Region " Properties "

    Public Property ID As Long

    Public Property Name As String

    ''' <summary>
    ''' Declared as Double, but every constructor takes an Integer and widens it, so a fractional
    ''' size can only be given through this setter.
    ''' </summary>
    Public Property Size As Double

    Public Property Url As [String]

    Public Property IsTargetBlank As Boolean

#End Region ' Properties

#Region " Constructors "

    ''' <summary>
    ''' Url stays Nothing and IsTargetBlank stays False.
    ''' </summary>
    Public Sub New(id As Long, name As String, size As Integer)
        Me.ID = id
        Me.Name = name
        Me.Size = size
    End Sub

    Public Sub New(id As Long, name As String, size As Integer, url As [String])
        Me.ID = id
        Me.Name = name
        Me.Size = size
        Me.Url = url
    End Sub

    Public Sub New(id As Long, name As String, size As Integer, url As [String], isTargetBlank As Boolean)
        Me.ID = id
        Me.Name = name
        Me.Size = size
        Me.Url = url
        Me.IsTargetBlank = isTargetBlank
    End Sub

#End Region ' Constructors

End Class
End Namespace
