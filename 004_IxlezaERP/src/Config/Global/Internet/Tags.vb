' Defines the branch-configurable tag values of the internet configuration: shop name, company,
' Sep, contact and address fields, most with a second variant, plus five free variables in a
' nested CustomVariables section. Every tag is a SortedList of Languages to String, so one tag
' carries a separate string for each language key; the Imports supplies that Languages type. Each
' string tag reads and writes through GetValueLocalizedString and SetValueLocalizedString with its
' own number. CustomVariables is reached by calling its type's Inherit with the Tags instance, the
' same way Page.vb builds its sections.
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Internet

  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class Tags
    Inherits Config.Configuration(Of Tags)

    ''' <summary>
    ''' All seventeen string tags share Category "Tags", so they appear in one group, and each
    ''' DisplayName simply repeats the property name. The LocalizedString editor and converter
    ''' attributes name the handlers for the language-keyed list.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("EshopName")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property EshopName As SortedList(Of Languages, String)
      Get
        ' The number 8110577 is the only link between this property and its stored value. The
        ' setter below passes the same digits as a Long, and no other property in these files uses
        ' that number, so no two tags overwrite each other.
        Return Me.GetValueLocalizedString(8110577)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110577L, objvalue)
      End Set
    End Property

    ''' <summary>
    ''' SortedList keeps its entries ordered by the Languages key and throws when Add is given a key
    ''' it already holds. So a Company list carries at most one string per language.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Company")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Company As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110578)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110578L, objvalue)
      End Set
    End Property

    ''' <summary>
    ''' Sep and Sep2 are stored per language like the other tags, so each language can hold a
    ''' different string. Their numbers are 8110579 and 8110580.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Sep")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Sep As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110579)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110579L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Sep2")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Sep2 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110580)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110580L, objvalue)
      End Set
    End Property

    ''' <summary>
    ''' Each second variant uses the number right after its first: Email 8110581 and Email2 8110582,
    ''' Phone 8110583 and Phone2 8110584, Address 8110585 and Address2 8110586, and likewise City,
    ''' Street and Region.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Email")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Email As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110581)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110581L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Email2")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Email2 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110582)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110582L, objvalue)
      End Set
    End Property

    ''' <summary>
    ''' The value is plain text per language. Nothing in this class checks the format of a phone or
    ''' email entry.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Phone")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Phone As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110583)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110583L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Phone2")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Phone2 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110584)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110584L, objvalue)
      End Set
    End Property

    ''' <summary>
    ''' Address and Address2 sit beside separate Street, City, ZipCode and Region tags. All are
    ''' independent values, and nothing here builds one from the others.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Address")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Address As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110585)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110585L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Address2")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Address2 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110586)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110586L, objvalue)
      End Set
    End Property

    ''' <summary>
    ''' Street comes between Address2 and City in the source, but its number 8110827 is far from
    ''' their 8110586 and 8110587, so source order says nothing about numbering. When adding a tag,
    ''' check that its number is not already used by any property.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Street")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Street As SortedList(Of Languages, String)
      Get
        ' Getter and setter here both carry 8110827. Copying this block for a new tag means
        ' changing the number in both places; otherwise the new tag reads or writes the Street
        ' value.
        Return Me.GetValueLocalizedString(8110827)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110827L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Street2")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Street2 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110828)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110828L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("City")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property City As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110587)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110587L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("City2")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property City2 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110588)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110588L, objvalue)
      End Set
    End Property


    ''' <summary>
    ''' ZipCode, Region and Region2 use 8110821 to 8110823, a run just below Street and Street2 at
    ''' 8110827 and 8110828.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("ZipCode")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property ZipCode As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110821)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110821L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Region")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Region As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110822)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110822L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Region2")>
    <System.ComponentModel.Category("Tags")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Region2 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110823)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110823L, objvalue)
      End Set
    End Property


    ''' <summary>
    ''' Unlike the string tags, this is a read-only section property. It has no number of its own,
    ''' its Category is "Custom Variables" rather than "Tags", and it is marked with
    ''' ExpandableClassConverter like the sections in Page.vb.
    ''' </summary>
    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Vlastní proměnné")>
    <System.ComponentModel.Category("Custom Variables")>
    <System.ComponentModel.Description("")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property CustomVariables As CustomVariables
      Get
        ' Each read calls CustomVariables.Inherit with this Tags instance and returns the result.
        ' Tags stores no reference to it, so whether repeated reads yield one object depends on
        ' Inherit.
        Return CustomVariables.Inherit(Me)
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Holds five numbered free text slots, Variable1 to Variable5, each keyed by language like the
  ''' tags. They are addressed by the numbers 8110669 to 8110673 in order; storage follows those
  ''' numbers, not the property names.
  ''' </summary>
  <System.ComponentModel.Browsable(True)>
  <ConfigurableByBranch>
  Public Class CustomVariables
    Inherits Config.Configuration(Of CustomVariables)

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Proměnná 1")>
    <System.ComponentModel.Category("Custom Variables")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Variable1 As SortedList(Of Languages, String)
      Get
        ' Variable1 reads with 8110669 and writes with 8110669L. The number goes up by one per
        ' variable, so Variable5 ends at 8110673.
        Return Me.GetValueLocalizedString(8110669)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110669L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Proměnná 2")>
    <System.ComponentModel.Category("Custom Variables")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Variable2 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110670)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110670L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Proměnná 3")>
    <System.ComponentModel.Category("Custom Variables")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Variable3 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110671)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110671L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Proměnná 4")>
    <System.ComponentModel.Category("Custom Variables")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Variable4 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110672)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        Me.SetValueLocalizedString(8110672L, objvalue)
      End Set
    End Property

    <ConfigurableByBranch>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DisplayName("Proměnná 5")>
    <System.ComponentModel.Category("Custom Variables")>
    <System.ComponentModel.Description("")>
    <CustomEditor(CustomEditors.LocalizedStringEditor)>
    <CustomConverter(CustomConverters.LocalizedStringConverter)>
    Public Property Variable5 As SortedList(Of Languages, String)
      Get
        Return Me.GetValueLocalizedString(8110673)
      End Get
      Set(ByVal objvalue As SortedList(Of Languages, String))
        ' This class has no list or index of variables. A sixth variable would need its own
        ' property, attributes and a number not yet used in these files.
        Me.SetValueLocalizedString(8110673L, objvalue)
      End Set
    End Property

  End Class

End Namespace
