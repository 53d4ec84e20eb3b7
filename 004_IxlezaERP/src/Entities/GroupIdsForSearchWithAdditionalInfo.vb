' Keeps an ID-keyed list of items and merges further batches into it through Combine.
Namespace Entities

    Public Class GroupIdsForSearchWithAdditionalInfo

#Region "Properties"

        Public Property Items As List(Of GroupIdForSearchWithAdditionalInfoItem)

#End Region

#Region "Constructor"

        Public Sub New()

            Me.Items = New List(Of GroupIdForSearchWithAdditionalInfoItem)

        End Sub

#End Region

#Region "Functions - Public"

        ''' <summary>
        ''' With distinctOnly set, an ID that is already present is not added again. Instead, if the
        ''' first existing match has a null or empty TecDocItem.Code, its TecDocItem is replaced.
        ''' For example, merging {5 with Code "A", 7} into {5 with Code ""} gives {5 holding the
        ''' incoming item, 7}.
        ''' </summary>
        Public Sub Combine(ids As GroupIdsForSearchWithAdditionalInfo, distinctOnly As Boolean)

            If distinctOnly Then

                For Each item In ids.Items
                    If Not Me.Items.Exists(Function(x) x.ID = item.ID) Then
                        Me.Items.Add(item)

                    ElseIf String.IsNullOrEmpty(Me.Items.Find(Function(x) x.ID = item.ID).TecDocItem.Code) Then
                        Me.Items.Find(Function(x) x.ID = item.ID).TecDocItem = item.TecDocItem
                    End If
                Next

            Else
                ' Without distinctOnly every incoming item is appended, so duplicate IDs are kept.
                Me.Items.AddRange(ids.Items)
            End If

        End Sub

#End Region

    End Class

End Namespace
