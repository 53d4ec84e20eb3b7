' Bundles the two HTML fragments rendered for one category node, the pictures view and the tree
' view, which are returned together and set through the constructor.
Namespace Entities


    <Serializable>
    Public Class GetLevamPictureViewCategoryNodeResponse

        Public Property PicturesViewHTMLContent As String

        Public Property TreeViewHTMLContent As String

        Public Sub New(picturesViewHTMLContent As String, treeViewHTMLContent As String)
            Me.PicturesViewHTMLContent = picturesViewHTMLContent
            Me.TreeViewHTMLContent = treeViewHTMLContent
        End Sub

    End Class

End Namespace
