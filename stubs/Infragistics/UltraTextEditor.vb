' Stand-in for the Infragistics library (not the vendor's code): a Windows Forms TextBox. Each
' EditorButton added to ButtonsRight becomes a bordered label docked at the right edge of the box
' (a Button that low draws no text under Mono); its click raises EditorButtonClick with that
' EditorButton.
Namespace Infragistics.Win.UltraWinEditors
    Public Class UltraTextEditor
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Event EditorButtonClick As EditorButtonEventHandler
        Public Event ValueChanged As EventHandler

        Public ReadOnly Property ButtonsRight As EditorButtonsCollection

        Public Sub New()
            ButtonsRight = New EditorButtonsCollection(Me)
        End Sub

        Friend Sub OnEditorButtonClick(ByVal button As EditorButton)
            RaiseEvent EditorButtonClick(Me, New EditorButtonEventArgs(button))
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class EditorButtonsCollection
        Private ReadOnly iEditor As UltraTextEditor

        Friend Sub New(ByVal editor As UltraTextEditor)
            iEditor = editor
        End Sub

        Public Sub Add(ByVal button As EditorButton)
            Dim b As New Label With {.Text = button.Text, .Dock = DockStyle.Right, .Width = 64, .Cursor = Cursors.Default,
                                    .BackColor = SystemColors.Control, .BorderStyle = BorderStyle.FixedSingle, .TextAlign = ContentAlignment.MiddleCenter}
            AddHandler b.Click, Sub() iEditor.OnEditorButtonClick(button)
            iEditor.Controls.Add(b)
        End Sub
    End Class
End Namespace
