' Describes one item of an optimization model: its plan point type, selected-type ID, description,
' priority list, maximum duration and time window. The constructor fills these fields and derives
' TypeName by translating the Type value. TimeWindowinSeconds turns the minute-based TimeWindow
' into seconds, and IsValid checks MaxDuration and leaves a translated message in ValidationError.
Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.Logistics
Imports Ixleza.ElvaLia.Logistics.VehicleRouting
Imports Ixleza.ElvaLia.Partners

Namespace Logistics
    Public Class OptimalizationModelItem
        Public Property ID As Integer = -1
        Public Property ModelID As Integer = -1
        Public Property Type As PlanPointType
        Public Property TypeName As String = ""
        Public Property IDSelectedType As Integer = -1
        Public Property Description As String = ""
        Public Property PriorityList As New List(Of Priorita)
        Public Property MaxDuration As Integer = 0
        Public Property FinishPreviousItems As Boolean = False
        Public Property TimeWindow As New TimeWindow()

        ''' <summary>
        ''' Čas v minutách, v sekundách.
        ''' </summary>
        Public ReadOnly Property TimeWindowinSeconds As TimeWindow
            Get
                Dim result As TimeWindow

                ' Both bounds must be non-negative to be scaled; otherwise a default TimeWindow is
                ' returned. Example: from 30 and to 90 minutes give 1800 and 5400 seconds.
                If TimeWindow.from >= 0 And TimeWindow.to >= 0 Then
                    result = New TimeWindow(TimeWindow.from * 60, TimeWindow.to * 60)
                Else
                    result = New TimeWindow()
                End If

                Return result
            End Get
        End Property

        Public Sub New(ByVal ID As Integer, ModelID As Integer, ByVal Type As PlanPointType, ByVal IDSelectedType As Integer, ByVal Description As String, ByVal PriorityList As List(Of Priorita), ByVal MaxDuration As Integer, ByVal FinishPreviousItems As Boolean)
            Me.ID = ID
            Me.ModelID = ModelID
            Me.Type = Type
            ' TypeName is derived only here, from the Type passed in.
            TypeName = Translator.EnumItem(Type)
            Me.IDSelectedType = IDSelectedType
            Me.Description = Description
            Me.PriorityList = PriorityList
            Me.MaxDuration = MaxDuration
            Me.FinishPreviousItems = FinishPreviousItems
        End Sub

        Public Property ValidationError As String = ""
        Public Function IsValid() As Boolean
            Try
                Dim ValidationOK As Boolean = True

                ' The message is cleared first so that a passing check leaves no text from an
                ' earlier call.
                Me.ValidationError = ""
                If Me.MaxDuration <= 0 Then
                    ValidationOK = False
                    Me.ValidationError = Translator.TranslateObject("Čas položky modelu musí být větší než 0 minut.")
                End If

                ' The two checks cannot both fail, so at most one message is set. Valid values run
                ' from 1 to 1439 minutes, just under a day.
                If Me.MaxDuration >= 1440 Then
                    ValidationOK = False
                    Me.ValidationError = Translator.TranslateObject("Čas položky modelu musí být menší než 24 hodin.")
                End If


                Return ValidationOK
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function
    End Class
End Namespace
