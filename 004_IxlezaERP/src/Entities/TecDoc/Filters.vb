' Models a selectable filter tree for article searches. A Filters object holds FilterItem entries
' keyed by GenericArticleID. Each entry holds article/link ID pairs and a list of attributes, and
' each attribute holds string values that can be selected. A Filters can be rebuilt from a compact
' query string: the parser adds items, then attributes, then values through three private helpers,
' each of which skips duplicates at its level. The read-only aggregate properties flatten the tree
' into ID lists. Only members marked DataMember are serialized, so the aggregate and Has
' properties are recomputed from the stored lists.
Imports System.Runtime.Serialization
Imports Ixleza.ElvaLia

Namespace Entities.TecDoc
''' <summary>
''' Items is the only serialized member of this class. DataContractSerializer does not run
''' constructors, so a deserialized instance holds whatever Items the payload carried.
''' </summary>
<DataContract> Public Class Filters
    <DataMember> Public Property Items As List(Of FilterItem)

    ''' <summary>
    ''' Concatenates every item's ArticleIDs in Items order. Nothing removes repeats across items.
    ''' </summary>
    Public ReadOnly Property AllArticleIDs As List(Of FilterItemArticleID)
        Get
            Dim result As New List(Of FilterItemArticleID)

            For Each item As FilterItem In Items
                result.AddRange(item.ArticleIDs)
            Next

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns one GenericArticleID per item, in Items order, including any repeats.
    ''' </summary>
    Public ReadOnly Property AllGenericArticleIDs As List(Of Int64)
        Get
            Dim result As New List(Of Int64)

            For Each item As FilterItem In Items
                result.Add(item.GenericArticleID)
            Next

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns the article IDs of the selected items, or of every item when none is selected.
    ''' Because Or does not short-circuit, Items.Exists runs again for each item. Example: A
    ''' selected with IDs 1 and 2, and B unselected with ID 3, gives 1,2. With neither selected it
    ''' gives 1,2,3.
    ''' </summary>
    Public ReadOnly Property AllSelectedArticleIDs As List(Of FilterItemArticleID)
        Get
            Dim result As New List(Of FilterItemArticleID)

            For Each item As FilterItem In Items
                If (item.IsSelected Or Not Items.Exists(Function(x) x.IsSelected)) Then
                    result.AddRange(item.ArticleIDs)
                End If
            Next

            Return result
        End Get
    End Property

    ''' <summary>
    ''' A Nothing list counts the same as an empty one.
    ''' </summary>
    Public ReadOnly Property AreEmpty As Boolean
        Get
            Return (Items Is Nothing OrElse Items.Count = 0)
        End Get
    End Property

    Public Sub New()
        Items = New List(Of FilterItem)
    End Sub

    ''' <summary>
    ''' Reads segments split on '~'. Each segment is split on '|' into the GenericArticleID, then
    ''' 'AttributeID;Type', then values separated by ';'. Example: '100|5;1|a;b~200|-1;0|x' gives
    ''' item 100 with attribute 5 of type Alphanumeric and values a and b, and item 200 with no
    ''' attribute. A Nothing or whitespace query leaves Items empty. A non-numeric ID or type makes
    ''' Convert throw.
    ''' </summary>
    Public Sub New(filtersQuery As String)
        Items = New List(Of FilterItem)
        Dim filters As String() = Nothing
        Dim filter As String() = Nothing
        Dim filterGenericArticleID As String() = Nothing

        Dim filtersGenericArticleIDs As String() = Nothing

        If Not String.IsNullOrWhiteSpace(filtersQuery) Then
            filters = filtersQuery.NxSplit("~")
            For Each filterQuery As String In filters
                ' GenericArticleID
                filter = filterQuery.NxSplit("|")

                filterGenericArticleID = filter(1).NxSplit(";") ' AttributeID;Type
                filtersGenericArticleIDs = filter(2).NxSplit(";")

                Dim filterItemGenericArticleID As Int64 = Convert.ToInt64(filter(0).ToString)
                Dim filterItemAttributeID As Int64 = Convert.ToInt64(filterGenericArticleID(0).ToString)
                ' CType does not check the number against the Types members, so an unlisted code
                ' is kept as it is.
                Dim filterItemAttributeType As FilterItemAttribute.Types = CType(Convert.ToInt32(filterGenericArticleID(1).ToString), FilterItemAttribute.Types)

                ' The order matters. AddAttributeID and AddAttributeValues look up the item, and
                ' then the attribute, with Find, so each must already exist before the next call.
                AddGenericArticleID(filterItemGenericArticleID)
                ' An AttributeID of -1 marks a segment with only a generic article; its values
                ' field is then not used.
                If filterItemAttributeID <> -1 Then
                    AddAttributeID(filterItemGenericArticleID, filterItemAttributeID, filterItemAttributeType)
                    AddAttributeValues(filterItemGenericArticleID, filterItemAttributeID, filtersGenericArticleIDs.ToList)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Contains uses FilterItem's default reference equality. Only the same instance is rejected,
    ''' so a different FilterItem with an equal GenericArticleID is still added.
    ''' </summary>
    Public Sub Add(item As FilterItem)
        If (Not Items.Contains(item)) Then
            Items.Add(item)
        End If
    End Sub

    ''' <summary>
    ''' Items created here start selected, so every parsed generic article counts as selected in
    ''' AllSelectedArticleIDs.
    ''' </summary>
    Private Sub AddGenericArticleID(genericArticleID As Int64)
        If (Not Items.Exists(Function(x) x.GenericArticleID = genericArticleID)) Then
            Items.Add(New FilterItem(genericArticleID))
        End If
    End Sub

    ''' <summary>
    ''' Adds the attribute only when the item has none with that ID. A repeated ID keeps the Type it
    ''' was first added with.
    ''' </summary>
    Private Sub AddAttributeID(genericArticleID As Int64, attributeID As Int64, type As FilterItemAttribute.Types)
        If (Not Items.Find(Function(x) x.GenericArticleID = genericArticleID).Items.Exists(Function(x) x.ID = attributeID)) Then
            Items.Find(Function(x) x.GenericArticleID = genericArticleID).Items.Add(New FilterItemAttribute(attributeID, type))
        End If
    End Sub

    ''' <summary>
    ''' Each value is added as selected unless the attribute already has a value with the same
    ''' string, so 'a;a' yields a single value.
    ''' </summary>
    Private Sub AddAttributeValues(genericArticleID As Int64, attributeID As Int64, values As List(Of String))
        For Each value As String In values
            If (Not Items.Find(Function(x) x.GenericArticleID = genericArticleID).Items.Find(Function(x) x.ID = attributeID).Values.Exists(Function(x) x.Value = value)) Then
                Items.Find(Function(x) x.GenericArticleID = genericArticleID).Items.Find(Function(x) x.ID = attributeID).Values.Add(New FilterItemAttributeValue(value, True))
            End If
        Next
    End Sub
End Class

''' <summary>
''' One generic article in the filter, holding the article/link ID pairs it covers and the
''' attributes that narrow it.
''' </summary>
<DataContract> Public Class FilterItem
    Private _GenericArticleID As Int64
    Private _GenericArticleName As String
    Private _IsSelected As Boolean
    Private _ArticleIDs As List(Of FilterItemArticleID)
    Private _Items As List(Of FilterItemAttribute)

    <DataMember> Public Property GenericArticleID As Int64
        Get
            Return _GenericArticleID
        End Get
        Set(value As Int64)
            _GenericArticleID = value
        End Set
    End Property

    <DataMember> Public Property GenericArticleName As String
        Get
            Return _GenericArticleName
        End Get
        Set(value As String)
            _GenericArticleName = value
        End Set
    End Property

    <DataMember> Public Property IsSelected As Boolean
        Get
            Return _IsSelected
        End Get
        Set(value As Boolean)
            _IsSelected = value
        End Set
    End Property

    <DataMember> Public Property ArticleIDs As List(Of FilterItemArticleID)
        Get
            Return _ArticleIDs
        End Get
        Set(value As List(Of FilterItemArticleID))
            _ArticleIDs = value
        End Set
    End Property

    <DataMember> Public Property Items As List(Of FilterItemAttribute)
        Get
            Return _Items
        End Get
        Set(value As List(Of FilterItemAttribute))
            _Items = value
        End Set
    End Property

    ''' <summary>
    ''' True when at least one attribute has at least one selected value.
    ''' </summary>
    Public ReadOnly Property HasSelectedValues As Boolean
        Get
            Return Items.Exists(Function(x) x.HasSelectedValues)
        End Get
    End Property

    ''' <summary>
    ''' Used by the query parser: the item starts selected, with no name and with empty lists.
    ''' </summary>
    Public Sub New(genericArticleID As Int64)
        Me.GenericArticleID = genericArticleID
        Me.IsSelected = True
        ArticleIDs = New List(Of FilterItemArticleID)
        Items = New List(Of FilterItemAttribute)
    End Sub

    Public Sub New(genericArticleID As Int64, genericArticleName As String, isSelected As Boolean)
        Me.GenericArticleID = genericArticleID
        Me.GenericArticleName = genericArticleName
        Me.IsSelected = isSelected
        ArticleIDs = New List(Of FilterItemArticleID)
        Items = New List(Of FilterItemAttribute)
    End Sub
End Class

<DataContract> Public Class FilterItemArticleID
    <DataMember> Public Property ID As Int64
    <DataMember> Public Property LinkID As Int64

    Public Sub New(id As Int64, linkID As Int64)
        Me.ID = id
        Me.LinkID = linkID
    End Sub
End Class

''' <summary>
''' An attribute of a generic article. Type is one of three codes, read from the query by number (0
''' Numeric, 1 Alphanumeric, 2 Key).
''' </summary>
<DataContract> Public Class FilterItemAttribute
    Private _ID As Int64
    Private _Name As String
    Private _Shortcut As String
    Private _Unit As String
    Private _Type As Types
    Private _Values As List(Of FilterItemAttributeValue)

    <DataMember> Public Property ID As Int64
        Get
            Return _ID
        End Get
        Set(value As Int64)
            _ID = value
        End Set
    End Property

    <DataMember> Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    <DataMember> Public Property Shortcut As String
        Get
            Return _Shortcut
        End Get
        Set(value As String)
            _Shortcut = value
        End Set
    End Property

    <DataMember> Public Property Unit As String
        Get
            Return _Unit
        End Get
        Set(value As String)
            _Unit = value
        End Set
    End Property

    <DataMember> Public Property Type As Types
        Get
            Return _Type
        End Get
        Set(value As Types)
            _Type = value
        End Set
    End Property

    ''' <summary>
    ''' True only with two or more values; a single value offers no choice.
    ''' </summary>
    Public ReadOnly Property HasOptions As Boolean
        Get
            Return (Values.Count > 1)
        End Get
    End Property

    Public ReadOnly Property HasSelectedValues As Boolean
        Get
            Return Values.Exists(Function(x) x.IsSelected)
        End Get
    End Property

    <DataMember> Public Property Values As List(Of FilterItemAttributeValue)
        Get
            Return _Values
        End Get
        Set(value As List(Of FilterItemAttributeValue))
            _Values = value
        End Set
    End Property

    Public Sub New(id As Int64, type As Types)
        Me.ID = id
        Me.Type = type
        Values = New List(Of FilterItemAttributeValue)
    End Sub

    Public Sub New(id As Int64, name As String, shortcut As String, unit As String, type As Types)
        Me.ID = id
        Me.Name = name
        Me.Shortcut = shortcut
        Me.Unit = unit
        Me.Type = type
        Values = New List(Of FilterItemAttributeValue)
    End Sub

    Public Enum Types
        Numeric = 0
        Alphanumeric = 1
        Key = 2
    End Enum
End Class

''' <summary>
''' One value of an attribute. Value is the string AddAttributeValues compares for duplicates; Name
''' is set only by the three-argument constructor.
''' </summary>
<DataContract> Public Class FilterItemAttributeValue
    Private _Name As String
    Private _Value As String
    Private _IsSelected As Boolean

    <DataMember> Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    <DataMember> Public Property Value As String
        Get
            Return _Value
        End Get
        Set(value As String)
            _Value = value
        End Set
    End Property

    <DataMember> Public Property IsSelected As Boolean
        Get
            Return _IsSelected
        End Get
        Set(value As Boolean)
            _IsSelected = value
        End Set
    End Property

    ''' <summary>
    ''' With this constructor IsSelected stays False and Name stays Nothing.
    ''' </summary>
    Public Sub New(value As String)
        Me.Value = value
    End Sub

    Public Sub New(value As String, isSelected As Boolean)
        Me.Value = value
        Me.IsSelected = isSelected
    End Sub

    Public Sub New(name As String, value As String, isSelected As Boolean)
        Me.Name = name
        Me.Value = value
        Me.IsSelected = isSelected
    End Sub
End Class
End Namespace
