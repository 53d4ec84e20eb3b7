Imports Ixleza.ERP.Config

Namespace Licencing
<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
Public Class Definition
  ''' <summary>
  ''' Access and user-count flags for one licensed module. Both start False, so a module left unset
  ''' grants no access and is not tied to the user count.
  ''' </summary>
  Public Class ModulInfo
    Inherits ConfigurationBase
    Public Property UserCountDependence As Boolean = False
    Public Property AccessAllowed As Boolean = False
  End Class
  ''' <summary>
  ''' Unlike the other nested classes, it does not inherit ConfigurationBase. Both user counts start
  ''' at -1 and the restriction flag starts False.
  ''' </summary>
  Public Class UserLimitation
    Public Property UsersUnique As Integer = -1
    Public Property UsersTotal As Integer = -1
    Public Property UserCountRestricted As Boolean = False
  End Class
  ''' <summary>
  ''' Each server module gets its own ModulInfo instance when the object is built, so these
  ''' properties are never Nothing unless assigned later.
  ''' </summary>
  Public Class ServerSide
    Inherits ConfigurationBase
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property PrintServer As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property PhoneServer As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property CallRecordServer As New ModulInfo
  End Class
  ''' <summary>
  ''' Holds eight client modules, each created as a separate ModulInfo with the same all-False
  ''' defaults as the server side.
  ''' </summary>
  Public Class ClientSide
    Inherits ConfigurationBase
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property TecDoc As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property Cross As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property Ucetnictvi_Majetek As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property Dochazka As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property Personalistika As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property SpravceSkladu As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property AdvancedComparator As New ModulInfo
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public Property AdvancedReporting As New ModulInfo
  End Class
End Class
End Namespace
