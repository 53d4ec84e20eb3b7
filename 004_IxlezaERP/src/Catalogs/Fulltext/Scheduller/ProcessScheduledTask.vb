' Defines a scheduled maintenance task for the full-text index and the settings it is run with.
' ProcessIndex reads its ProcessIndexConfiguration through GetConfig. GetProcess then turns the
' chosen TrackingMode into a configured Index process and logs that it started. The configuration
' also shows read-only counts taken from Index shared members, so they reflect the state at the
' moment they are read.
Imports Ixleza.ERP.Catalogs
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Catalogs.Fulltext.Scheduller

Public Class ProcessIndexConfiguration
    Inherits TaskInfoConfiguration


#Region " General Propertiers "

    ''' <summary>
    ''' Defaults to a full rebuild, so a task whose setting was never changed rebuilds the whole
    ''' index.
    ''' </summary>
    Private _TrackingMode As Index.TrackingModes = Index.TrackingModes.FullRebuild
    <System.ComponentModel.Category("Nastavení")>
    <System.ComponentModel.Description("Aktualizace provedených změn")>
    <System.ComponentModel.DisplayName("TrackingMode")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property TrackingMode() As Index.TrackingModes
        Get
            Return Me._TrackingMode
        End Get
        Set(ByVal value As Index.TrackingModes)
            _TrackingMode = value
        End Set
    End Property

    ''' <summary>
    ''' Copied into Index.RecordSleepTime only in change-tracking mode; a full rebuild ignores it.
    ''' </summary>
    Private _TrackingSleepTime As Integer = 0
    <System.ComponentModel.Category("Nastavení")>
    <System.ComponentModel.Description("Pauza mezi aktualizací jednotlivých záznamů")>
    <System.ComponentModel.DisplayName("TrackingSleepTime")>
    <System.ComponentModel.ReadOnly(False)>
    Public Property TrackingSleepTime() As Integer
        Get
            Return Me._TrackingSleepTime
        End Get
        Set(ByVal value As Integer)
            _TrackingSleepTime = value
        End Set
    End Property

    ''' <summary>
    ''' The Informace values have no backing field and call Index on every read, so each refresh of
    ''' a property grid showing them queries again.
    ''' </summary>
    <System.ComponentModel.Category("Informace")>
    Public ReadOnly Property CatalogRecords() As Integer
        Get
            Return Index.CatalogRecords()
        End Get
    End Property

    <System.ComponentModel.Category("Informace")>
    Public ReadOnly Property IndexRecords() As Integer
        Get
            Return Index.IndexRecords
        End Get
    End Property

    <System.ComponentModel.Category("Informace")>
    Public ReadOnly Property TrackedChangedRecords() As Integer
        Get
            Return Index.TrackedChanges()
        End Get
    End Property

#End Region

End Class

End Namespace

Namespace Catalogs.Fulltext.Scheduller

Public Class ProcessIndex
    Inherits Processing.Scheduller.TaskHost

    Public Sub New()
        MyBase.New(1120093, "Údržba full-textového indexu", "Katalogy")
    End Sub

    Public Overrides ReadOnly Property Config() As TaskInfoConfiguration
        Get
            Return GetConfig(Of ProcessIndexConfiguration)()
        End Get
    End Property

    Public Overrides ReadOnly Property LicenceLevel() As Licencing.LicenceLevels
        Get
            Return Licencing.LicenceLevels._independent
        End Get
    End Property

    ''' <summary>
    ''' Builds a new process on every call. A TrackingMode outside the two handled values yields
    ''' Nothing, and no log line is written in that case.
    ''' </summary>
    Public Overrides Function [GetProcess]() As NSCore.Process.IProcess
        Select Case CType(Me.Config, ProcessIndexConfiguration).TrackingMode

            Case Index.TrackingModes.FullRebuild
                Dim f As New Index(Index.TrackingModes.FullRebuild)
                AppendLog("FULL TEXT Engine maintenance full rebuild started")
                Return f

            Case Index.TrackingModes.TrackChanges
                Dim f As New Index(Index.TrackingModes.TrackChanges) With {.RecordSleepTime = CType(Me.Config, ProcessIndexConfiguration).TrackingSleepTime}
                AppendLog("FULL TEXT Engine maintenance change tracking started")
                ' Index.TrackedChanges is called here as a shared member, separately from the
                ' instance just built, so the logged count is read at this moment.
                AppendLog("Records : " & Index.TrackedChanges)
                Return f

            Case Else
                Return Nothing
        End Select
    End Function
End Class

End Namespace
