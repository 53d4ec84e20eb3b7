' Holds a category tree, builds it from flat lists by linking children to parents, and searches
' it. FlatCategoriesToTree makes one pass over a flat list, joins each entry to its parent through
' a dictionary keyed by ID, and replaces Items with the roots it finds. AddItem then attaches a
' single item under a parent found among Items. The search methods read Items, or FlatItems when
' it is set, and fill in each match's name path and ~-joined ID path by walking Parent links.
' FlatItems is never filled in this class, so GetNodesBySearch and GetNodeByKey depend on it being
' assigned from outside.
Namespace Entities
<Runtime.Serialization.DataContract()>
Public Class Categories
    ''' <summary>
    ''' FlatItems is left Nothing here, so GetNodesBySearch falls back to Items and GetNodeByKey
    ''' returns Nothing until FlatItems is assigned.
    ''' </summary>
    Public Sub New()
        Items = New List(Of CategoryItem)
        Shortcuts = New List(Of CategoryItem)
    End Sub
    Public Sub New(crossID As Integer)
        Me.CrossID = crossID
        Items = New List(Of CategoryItem)
        Shortcuts = New List(Of CategoryItem)
    End Sub
    ''' <summary>
    ''' Looks for the parent only among the entries of Items, not in their subtrees, and returns
    ''' False without changing anything when none matches.
    ''' </summary>
    Public Function AddItem(item As CategoryItem) As Boolean
        Dim parentItem As CategoryItem = Nothing
        For Each cat As CategoryItem In Items
            If cat.ID = item.ParentID Then
                parentItem = cat
                Exit For
            End If
        Next

        If parentItem IsNot Nothing Then
            Dim currentID As Integer = item.ParentID

            ' Walks up by ParentID until it reaches a value of -1 or lower, searching Items for
            ' each ancestor, so every ancestor must be in Items. Example: the item has ParentID 7,
            ' item 7 has ParentID 3, and item 3 has ParentID -1. An item with empty paths then
            ' ends with FullPathNames [name of 3, name of 7] and FullCategoryIDsPath "3~7". Its
            ' own ID is not added.
            While currentID > -1
                Dim currentItem As CategoryItem = Nothing

                For Each cat As CategoryItem In Items
                    If cat.ID = currentID Then
                        currentItem = cat
                        Exit For
                    End If
                Next

                item.FullPathNames.Insert(0, currentItem.Name)
                item.FullCategoryIDsPath = currentItem.ID.ToString & If(item.FullCategoryIDsPath = "", "", "~" & item.FullCategoryIDsPath)

                currentID = currentItem.ParentID
            End While

            parentItem.Items.Add(item)
            parentItem.ChildrenCount += 1

            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Builds the tree in one pass and links the given objects themselves. It stores the roots in
    ''' Items and also returns them. Entries with ParentID 0 or lower become roots.
    ''' </summary>
    Public Function FlatCategoriesToTree(flatCategories As List(Of CategoryItem)) As List(Of CategoryItem)
        Dim lookup As Dictionary(Of Integer, CategoryItem) = New Dictionary(Of Integer, CategoryItem)()
        Dim rootCategories As List(Of CategoryItem) = New List(Of CategoryItem)()

        For Each fc As CategoryItem In flatCategories
            Dim tc As CategoryItem = Nothing

            ' A hit means a child came earlier and created a placeholder for this ID. The data is
            ' copied into that placeholder so that children already attached keep their parent. A
            ' repeated ID also lands here and overwrites the earlier entry's data.
            If lookup.TryGetValue(fc.ID, tc) Then
                'If the category is already exists add the data (the child is inserted into the lookup already)
                tc.ID = fc.ID
                tc.ParentID = fc.ParentID
                tc.FullCategoryIDsPath = CStr(fc.ID)
                tc.Name = fc.Name
                tc.NodeExpansionTypeB2B = fc.NodeExpansionTypeB2B
                tc.NodeExpansionTypeB2C = fc.NodeExpansionTypeB2C
                tc.NodeExpansionCountB2B = fc.NodeExpansionCountB2B
                tc.NodeExpansionCountB2C = fc.NodeExpansionCountB2C
            Else
                'Add category to the lookup
                tc = fc

                ' tc is fc itself, so these lines only restate its values. The one real change is
                ' resetting FullCategoryIDsPath to the entry's own ID.
                tc.ID = fc.ID
                tc.ParentID = fc.ParentID
                tc.FullCategoryIDsPath = CStr(fc.ID)
                tc.Name = fc.Name
                tc.NodeExpansionTypeB2B = fc.NodeExpansionTypeB2B
                tc.NodeExpansionTypeB2C = fc.NodeExpansionTypeB2C
                tc.NodeExpansionCountB2B = fc.NodeExpansionCountB2B
                tc.NodeExpansionCountB2C = fc.NodeExpansionCountB2C

                lookup.Add(fc.ID, tc)
            End If

            If fc.ParentID <= 0 Then
                'Add root category
                rootCategories.Add(tc)
            Else
                Dim pc As CategoryItem = Nothing

                ' A parent not yet seen gets an empty placeholder, which its own entry fills
                ' later. If that ID never appears, the placeholder and its children stay out of
                ' the returned roots.
                If Not lookup.TryGetValue(fc.ParentID, pc) Then
                    'If the parent category does not exist in the lookup add it
                    pc = New CategoryItem()
                    lookup.Add(fc.ParentID, pc)
                End If

                pc.Items.Add(tc)
                pc.ChildrenCount += 1

                tc.Parent = pc

                ' Prefixes the parent's path as it stands at this moment, and later changes to the
                ' parent do not reach children already placed. Example: for input order 1
                ' (ParentID 0), 5 (ParentID 1), 9 (ParentID 5), the paths become "1", "1~5" and
                ' "1~5~9".
                If pc.FullCategoryIDsPath <> Nothing Then tc.FullCategoryIDsPath = pc.FullCategoryIDsPath.ToString & "~" & tc.FullCategoryIDsPath
            End If
        Next

        Me.Items = rootCategories
        Return rootCategories
    End Function
    ''' <summary>
    ''' Performs the same one-pass build, reading the SortedList values in key order. Each node
    ''' becomes a new CategoryItem, and its TecdocIDs are copied to TargetIDs.
    ''' </summary>
    Public Function FlatCategoriesToTree(flatCategories As SortedList(Of Integer, NSCore.Catalogs.TecDOC.CustomTreeNode)) As List(Of CategoryItem)
        Dim lookup As Dictionary(Of Integer, CategoryItem) = New Dictionary(Of Integer, CategoryItem)()
        Dim rootCategories As List(Of CategoryItem) = New List(Of CategoryItem)()

        For Each fc As NSCore.Catalogs.TecDOC.CustomTreeNode In flatCategories.Values
            Dim tc As CategoryItem = Nothing

            If lookup.TryGetValue(fc.ID, tc) Then
                'If the category is already exists add the data (the child is inserted into the lookup already)
                tc.ID = fc.ID
                tc.ParentID = fc.IDParent
                tc.FullCategoryIDsPath = CStr(fc.ID)
                tc.Name = fc.Name
                tc.TargetIDs = fc.TecdocIDs
            Else
                'Add category to the lookup
                tc = New CategoryItem
                tc.ID = fc.ID
                tc.ParentID = fc.IDParent
                tc.FullCategoryIDsPath = CStr(fc.ID)
                tc.Name = fc.Name
                tc.TargetIDs = fc.TecdocIDs
                lookup.Add(fc.ID, tc)
            End If

            If fc.IDParent <= 0 Then
                'Add root category
                rootCategories.Add(tc)
            Else
                Dim pc As CategoryItem = Nothing

                If Not lookup.TryGetValue(fc.IDParent, pc) Then
                    'If the parent category does not exist in the lookup add it
                    pc = New CategoryItem()
                    lookup.Add(fc.IDParent, pc)
                End If

                pc.Items.Add(tc)
                pc.ChildrenCount += 1

                tc.Parent = pc

                If pc.FullCategoryIDsPath <> Nothing Then tc.FullCategoryIDsPath = pc.FullCategoryIDsPath.ToString & "~" & tc.FullCategoryIDsPath
            End If
        Next

        Me.Items = rootCategories
        Return rootCategories
    End Function
    Public Enum ChildrenItemsCounterAppearances
        Hidden = 1
        IconsOnly = 2
        IconsWithNumbers = 3
    End Enum
    'PUBLIC PROPERTIES
    <Runtime.Serialization.DataMember> Property CrossID As Integer
    <Runtime.Serialization.DataMember> Property Manufacturer As String
    <Runtime.Serialization.DataMember> Property ManufacturerID As Integer
    <Runtime.Serialization.DataMember> Property Family As String
    <Runtime.Serialization.DataMember> Property Model As String
    <Runtime.Serialization.DataMember> Property Items As List(Of CategoryItem)
    <Runtime.Serialization.DataMember> Property FlatItems As List(Of CategoryItem)
    <Runtime.Serialization.DataMember> Property Shortcuts As List(Of CategoryItem)
    Public Function GetNodesBySearch(searchPhrase As String) As List(Of CategoryItem)
        Dim foundedNodes As List(Of CategoryItem) = New List(Of CategoryItem) 'Fills the search result

        ' Matches on a lower-cased substring. Without FlatItems, only the entries of Items are
        ' searched, not their descendants.
        If FlatItems Is Nothing Then
            For Each i As CategoryItem In Items
                If (i.Name.ToString.ToLower.Contains(searchPhrase.ToString.ToLower)) Then
                    foundedNodes.Add(i)
                End If
            Next
        Else
            For Each i As CategoryItem In FlatItems
                If (i.Name.ToString.ToLower.Contains(searchPhrase.ToString.ToLower)) Then
                    foundedNodes.Add(i)
                End If
            Next
        End If

        'Iterating to set path names where they doesnt exists
        For Each i As CategoryItem In foundedNodes
            ' The results are the stored items, so the paths written here stay on them. A match
            ' without a Parent keeps an empty FullPathNames and an unchanged FullCategoryIDsPath.
            If i.FullPathNames Is Nothing OrElse i.FullPathNames.Count = 0 Then
                Dim j As CategoryItem = i.Parent
                ' The ID path restarts from the item's own ID before ancestors are prefixed.
                ' Example: ID 9 under 5 under 1 ends as "1~5~9".
                If j IsNot Nothing Then i.FullCategoryIDsPath = CStr(i.ID)

                While j IsNot Nothing
                    i.FullPathNames.Insert(0, j.Name)
                    i.FullCategoryIDsPath = j.ID & "~" & i.FullCategoryIDsPath
                    j = j.Parent
                End While
            End If
        Next

        Return foundedNodes
    End Function
    ''' <summary>
    ''' Keeps only entries of Items that have HasChildren set and whose name contains the phrase,
    ''' ignoring case.
    ''' </summary>
    Public Function GetEndNodesBySearch(searchPhrase As String) As List(Of CategoryItem)
        Dim foundedNodes As List(Of CategoryItem) = New List(Of CategoryItem) 'Fills the search result

        For Each i As CategoryItem In Items
            If (i.HasChildren AndAlso i.Name.ToString.ToLower.Contains(searchPhrase.ToString.ToLower)) Then
                foundedNodes.Add(i)
            End If
        Next

        'Iterating to set path names where they doesnt exists
        For Each i As CategoryItem In foundedNodes
            If i.FullPathNames Is Nothing OrElse i.FullPathNames.Count = 0 Then
                Dim j As CategoryItem = i.Parent

                ' The ID path is not reset first, so ancestor IDs are prefixed to whatever
                ' FullCategoryIDsPath already holds.
                While j IsNot Nothing
                    i.FullPathNames.Insert(0, j.Name)
                    i.FullCategoryIDsPath = j.ID & "~" & i.FullCategoryIDsPath
                    j = j.Parent
                End While
            End If
        Next

        Return foundedNodes
    End Function
    ''' <summary>
    ''' Scans FlatItems only and returns the first match, or Nothing if there is none or FlatItems
    ''' is not set.
    ''' </summary>
    Public Function GetNodeByKey(id As Integer) As CategoryItem
        If FlatItems Is Nothing Then Return Nothing
        For Each i As CategoryItem In FlatItems
            If i.ID = id Then Return i
        Next

        Return Nothing
    End Function
End Class
End Namespace
