' Enumerations for TecDoc catalog lookups, covering search modes, document sources and categories,
' target types and custom tree node settings. The Imports supplies the attributes that let
' TecDocTargetType pass through data-contract serialization.
Imports System.Runtime.Serialization

Namespace Catalogs.TecDOC

    Public Enum SearchType
        _NA = -1
        Vehicle = 1
        Code = 2
        KBA = 3
    End Enum

    ''' <summary>
    ''' Members without values count from zero, so Article is 0 up to EAN at 6, and Any jumps to 10.
    ''' </summary>
    Public Enum CodeSearchType
        Article
        OE
        Trade
        Comparable
        Replacement
        Replaced
        EAN
        [Any] = 10
    End Enum

    ''' <summary>
    ''' EnumMember without a Value serializes each member by its name, so renaming a member changes
    ''' the serialized form.
    ''' </summary>
    <DataContract>
    Public Enum TecDocTargetType
        <EnumMember>
        [NA] = -1
        <EnumMember>
        P = 1
        <EnumMember>
        O = 2
        <EnumMember>
        M = 3
        <EnumMember>
        A = 4
        <EnumMember>
        K = 5
        <EnumMember>
        U = 6
    End Enum

    Public Enum DocumentSource
        URL
        Binnary
        IxlezaWebService
        <System.ComponentModel.Description("Binnary document from internal ERP source")>
        InternalBinnary = 9
    End Enum

    Public Enum DocumentCategory
        All = 0
        Images = 1
        Documents = 2
    End Enum

    Public Enum TecDocFillResultDetailsOptions
        All = 1
        ConnectedOnly = 2
        NotConnectedOnly = 3
    End Enum

    Public Enum CustomTreeNodeType
        folder
        filter = 2
        ''' <summary>
        ''' Default shares folder's value 0, which is also the value an uninitialised field holds.
        ''' </summary>
        [Default] = folder
    End Enum

    Public Enum CustomTreeConnectionType
        standard
        shortcut = 2
    End Enum

    ''' <summary>
    ''' The declared order differs from the values: OffLine is 1 and OnLineCloud is 3.
    ''' </summary>
    Public Enum TecDocDataSource
        <System.ComponentModel.Description("On-Line")> Online = 0
        <System.ComponentModel.Description("On-Line (AMAZON cloud)")> OnLineCloud = 3
        <System.ComponentModel.Description("Off-Line")> OffLine = 1
    End Enum

End Namespace
