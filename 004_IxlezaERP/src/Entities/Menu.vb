Imports System.ComponentModel

Namespace Entities
''' <summary>
''' Holds a menu's ID, name and list of MenuItem entries, with a nested enum of module values and
''' their display labels. Both constructors start Items as an empty list, so entries can be added
''' without a null check.
''' </summary>
Public Class Menu
    ''' <summary>
    ''' The Description texts are the display labels. _NA = -1 is the not-selected value; 0 matches
    ''' no member.
    ''' </summary>
    Public Enum MainMenuModules As Integer
        <Description("Nevybráno")> _NA = -1
        <Description("TecDoc personal")> TecDocPersonal = 1
        <Description("TecDoc Commercial")> TecDocCommercial = 2
        <Description("Laximo")> Laximo = 3
        <Description("ACI Embedded")> AciEmbedded = 4
        <Description("Universal parts")> UniversalParts = 5
        <Description("Sale")> Sale = 6
        <Description("Service data")> ServiceData = 7
        <Description("Link")> Link = 8
        <Description("Levam")> Levam = 9
        ''' <summary>
        ''' Named values run from 1 to 10 with no gaps, so any other stored integer besides -1 has
        ''' no label.
        ''' </summary>
        <Description("TecDoc Motocycles")> TecDocMotorcycles = 10
    End Enum


    Public Property ID As Integer
    Public Property Name As String
    Public Property Items As List(Of MenuItem)

    Public Sub New()
        Items = New List(Of MenuItem)
    End Sub

    ''' <summary>
    ''' Takes ID and Name from the arguments and starts Items empty, the same as the parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New(id As Integer, name As String)
        Me.ID = id
        Me.Name = name
        Items = New List(Of MenuItem)
    End Sub
End Class
End Namespace
