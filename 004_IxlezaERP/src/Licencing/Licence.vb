' Holds the program's licence settings and moves them to and from an encrypted XML blob in the
' LicenceData column of row ID=1 of Global_SidloFirmy. LoadLicence decrypts that blob and walks a
' fixed Ixleza7/Licence tree. It copies the attributes onto the public properties, the
' UserLimitation, ServerLicence and ClientLicence sub-objects and the support user ID list.
' SaveLicence builds the same tree from those properties, encrypts it with OwnerID and writes it
' back. The parameterless LoadLicence reads its key from the ICO column of the same row, then
' calls the keyed overload.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia


Namespace Licencing
    ''' <summary>
    ''' EditorBrowsableState.Never hides the class from IntelliSense member lists, but code can
    ''' still use it.
    ''' </summary>
    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Class Licence
        Inherits Config.ConfigurationBase
        ''' <summary>
        ''' Set only by LoadLicence(DecryptKey). It becomes True after the whole tree has been
        ''' parsed, and False when any step of that load throws.
        ''' </summary>
        Private iLicenceLoaded As Boolean = False
        ''' <summary>
        ''' Passed to a new SQLConnection by the keyed LoadLicence and by SaveLicence. The key query
        ''' in the parameterless LoadLicence builds its command without it.
        ''' </summary>
        Private iConnectionString As String = ""

        Public Sub New()
            MyBase.New()
            iConnectionString = ""
        End Sub

        ''' <summary>
        ''' Use this constructor when the licence row must be read or written through a specific
        ''' connection string.
        ''' </summary>
        Public Sub New(ConnectionString As String)
            MyBase.New()
            iConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' Enterprise is the starting value. It is also what LoadLicence assigns when the blob has
        ''' no LicenceLevel attribute.
        ''' </summary>
        <Category("General")> Public Property LicenceLevel As LicenceLevels = LicenceLevels.Enterprise
        <Category("General")> Public Property OwnerID As String = ""
        ''' <summary>
        ''' Raw comma-separated text from the IxlezaUserIDs attribute. SaveLicence writes back this
        ''' string, not SupportUserIDsCollection, so edits to the collection alone are not
        ''' persisted.
        ''' </summary>
        <Category("General")> Public Property SupportUserIDsList As String = ""
        ''' <summary>
        ''' Filled from SupportUserIDsList during LoadLicence and never cleared. Repeated loads can
        ''' add IDs but never remove ones from an earlier load.
        ''' </summary>
        <Category("General")> Public Property SupportUserIDsCollection As New System.Collections.Generic.List(Of Integer)
        <Category("General")> <CustomConverter(CustomConverters.ExpandableClassConverter)> Public Property UserLimitation As Definition.UserLimitation = New Definition.UserLimitation
        ''' <summary>
        ''' The Category texts group these properties in a PropertyGrid. ServerLicence and
        ''' ClientLicence hold the per-module flag pairs that LoadLicence and SaveLicence map one to
        ''' one.
        ''' </summary>
        <Category("Configure by interface")> <CustomConverter(CustomConverters.ExpandableClassConverter)> Public Property ServerLicence As Definition.ServerSide = New Definition.ServerSide
        <Category("Configure by interface")> <CustomConverter(CustomConverters.ExpandableClassConverter)> Public Property ClientLicence As Definition.ClientSide = New Definition.ClientSide
        ''' <summary>
        ''' Read-only view of iLicenceLoaded. It tells callers whether the other properties hold
        ''' values from a successfully decrypted blob.
        ''' </summary>
        <DisplayName("Is licence loaded")>
        <Description("")>
        <Category("Info")> Public ReadOnly Property LicenceLoaded As Boolean
            Get
                Return iLicenceLoaded
            End Get
        End Property

        ''' <summary>
        ''' Obtains the decryption key from the database, then delegates. Failures while reading the
        ''' key propagate as exceptions, while failures inside the keyed overload come back as
        ''' False.
        ''' </summary>
        Public Function LoadLicence() As Boolean
            Dim sDecryptKey As String = ""
            ' Initialising a Boolean to Nothing gives False.
            Dim lb1 As Boolean = Nothing

            Try
                Using Sqlc As New NSCore.SQLClient.SQLCommand
                    ' The key is the trimmed ICO value of the same row ID=1 that stores
                    ' LicenceData. A licence saved by SaveLicence is encrypted with OwnerID
                    ' instead, so both values are involved in a save-then-load round trip.
                    Sqlc.CommandText = "Select ICO from Global_SidloFirmy where ID=1"
                    sDecryptKey = Sqlc.ScalarString.Trim
                End Using

                ' The result here is exactly the keyed overload's result, including False on a bad
                ' key or malformed XML.
                lb1 = LoadLicence(sDecryptKey)
            Catch ex As Exception
                Throw ex
            End Try

            Return lb1
        End Function

        ''' <summary>
        ''' Reads and decrypts the blob, then parses it. Every exception is swallowed and turned
        ''' into False with LicenceLoaded False. Properties assigned before the failing line keep
        ''' their new values, so a failed load can leave the object partly updated.
        ''' </summary>
        Public Function LoadLicence(DecryptKey As String) As Boolean
            Dim byteData As Byte()
            Dim FS As MemoryStream
            Dim XD As XmlDocument
            Try

                Using Sqlc As New NSCore.SQLClient.SQLCommand(New NSCore.SQLClient.SQLConnection(iConnectionString))
                    Sqlc.CommandText = "Select LicenceData from  Global_SidloFirmy WHERE ID=1 "
                    byteData = Sqlc.ExecByte

                    ' Decrypt runs on the raw column bytes. If decryption or the following
                    ' XmlDocument.Load throws, for example on a wrong key, the catch below returns
                    ' False.
                    FS = New MemoryStream(Encryptor.Decrypt(byteData, DecryptKey))
                    XD = New XmlDocument
                    XD.Load(FS)

                    ' Ixleza7, Licence and OwnerICO are required. If any is missing,
                    ' SelectSingleNode or Attributes returns Nothing, the dereference throws, and
                    ' the load fails.
                    OwnerID = XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").Attributes("OwnerICO").Value.ToString.Trim

                    ' IxlezaUserIDs is optional. If it is absent, SupportUserIDsList keeps
                    ' whatever value it already had.
                    If XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").Attributes("IxlezaUserIDs") IsNot Nothing Then
                        SupportUserIDsList = XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").Attributes("IxlezaUserIDs").Value

                    End If

                    ' Parsing runs even when the attribute was absent, so a list set earlier on
                    ' this object is still merged into the collection.
                    If SupportUserIDsList.ToString.Trim.Length > 0 Then
                        If SupportUserIDsList.Contains(",") Then
                            ' Blank pieces are skipped. With the text "5,7,,5", the collection
                            ' gains 5 and 7 once each, because Contains stops the repeated 5.
                            For Each iid As String In SupportUserIDsList.NxSplit(",")
                                If iid.ToString.Trim.Length > 0 Then
                                    ' iid is a String but the list holds Integers, so VB converts
                                    ' it implicitly. A non-numeric entry throws here and makes the
                                    ' whole load return False.
                                    If Not SupportUserIDsCollection.Contains(iid) Then
                                        SupportUserIDsCollection.Add(iid)
                                    End If
                                End If
                            Next
                        Else
                            ' A single ID without a comma is added whole, so "12" adds 12. A
                            ' non-numeric value fails the same way as in the loop.
                            If Not SupportUserIDsCollection.Contains(SupportUserIDsList) Then
                                SupportUserIDsCollection.Add(SupportUserIDsList)
                            End If
                        End If
                    End If


                    ' UserLimitation and its three attributes are required. UniqueUserCount and
                    ' TotalUserCount are assigned from the attribute text as-is.
                    UserLimitation.UsersUnique = XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("UserLimitation").Attributes("UniqueUserCount").Value
                    UserLimitation.UsersTotal = XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("UserLimitation").Attributes("TotalUserCount").Value
                    ' Comparing the attribute string with 1 converts the text to a number. "1"
                    ' gives True and "0" gives False, and non-numeric text throws and fails the
                    ' load. SaveLicence writes these flags as 1 or 0 to match.
                    UserLimitation.UserCountRestricted = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("UserLimitation").Attributes("UseUserCountRestriction").Value = 1)

                    ' ServerSide must contain PrintServer, PhoneServer and CallRecordServer, each
                    ' with UserCountDependence and Allowed. Unlike TecDoc, none of these is
                    ' optional.
                    ServerLicence.PrintServer.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ServerSide").SelectSingleNode("PrintServer").Attributes("UserCountDependence").Value = 1)
                    ServerLicence.PrintServer.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ServerSide").SelectSingleNode("PrintServer").Attributes("Allowed").Value = 1)
                    ServerLicence.PhoneServer.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ServerSide").SelectSingleNode("PhoneServer").Attributes("UserCountDependence").Value = 1)
                    ServerLicence.PhoneServer.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ServerSide").SelectSingleNode("PhoneServer").Attributes("Allowed").Value = 1)

                    ServerLicence.CallRecordServer.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ServerSide").SelectSingleNode("CallRecordServer").Attributes("UserCountDependence").Value = 1)
                    ServerLicence.CallRecordServer.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ServerSide").SelectSingleNode("CallRecordServer").Attributes("Allowed").Value = 1)

                    ' Every ClientSide child except TecDoc is required, with both attributes. A
                    ' missing one aborts the load at that point.
                    ClientLicence.Cross.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("Cross").Attributes("UserCountDependence").Value = 1)
                    ClientLicence.Cross.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("Cross").Attributes("Allowed").Value = 1)

                    ClientLicence.Ucetnictvi_Majetek.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("Ucetnictvi_Majetek").Attributes("UserCountDependence").Value = 1)
                    ClientLicence.Ucetnictvi_Majetek.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("Ucetnictvi_Majetek").Attributes("Allowed").Value = 1)

                    ClientLicence.Dochazka.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("Dochazka").Attributes("UserCountDependence").Value = 1)
                    ClientLicence.Dochazka.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("Dochazka").Attributes("Allowed").Value = 1)

                    ClientLicence.Personalistika.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("Personalistika").Attributes("UserCountDependence").Value = 1)
                    ClientLicence.Personalistika.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("Personalistika").Attributes("Allowed").Value = 1)

                    ClientLicence.SpravceSkladu.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("SpravceSkladu").Attributes("UserCountDependence").Value = 1)
                    ClientLicence.SpravceSkladu.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("SpravceSkladu").Attributes("Allowed").Value = 1)

                    ClientLicence.AdvancedComparator.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("AdvancedComparator").Attributes("UserCountDependence").Value = 1)
                    ClientLicence.AdvancedComparator.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("AdvancedComparator").Attributes("Allowed").Value = 1)

                    ClientLicence.AdvancedReporting.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("AdvancedReporting").Attributes("UserCountDependence").Value = 1)
                    ClientLicence.AdvancedReporting.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("AdvancedReporting").Attributes("Allowed").Value = 1)

                    ' TecDoc is the only optional module node. When it is absent,
                    ' UserCountDependence defaults to False.
                    If XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("TecDoc") IsNot Nothing Then
                        ClientLicence.TecDoc.UserCountDependence = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("TecDoc").Attributes("UserCountDependence").Value = 1)
                    Else
                        ClientLicence.TecDoc.UserCountDependence = False
                    End If

                    If XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("TecDoc") IsNot Nothing Then
                        ClientLicence.TecDoc.AccessAllowed = (XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").SelectSingleNode("ClientSide").SelectSingleNode("TecDoc").Attributes("Allowed").Value = 1)
                    Else
                        ' When TecDoc is absent, access defaults to allowed rather than denied.
                        ClientLicence.TecDoc.AccessAllowed = True
                    End If

                    ' A missing LicenceLevel attribute falls back to Enterprise. A present value
                    ' is converted with ToInt32 and stored as the enum.
                    If XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").Attributes("LicenceLevel") IsNot Nothing Then
                        Me.LicenceLevel = XD.SelectSingleNode("Ixleza7").SelectSingleNode("Licence").Attributes("LicenceLevel").Value.ToInt32
                    Else
                        Me.LicenceLevel = Licencing.LicenceLevels.Enterprise
                    End If
                End Using

                ' Reached only after every required node was read, so LicenceLoaded True means the
                ' full tree was applied.
                iLicenceLoaded = True
                Return True
            Catch
                iLicenceLoaded = False
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Rebuilds the complete tree that LoadLicence expects and always writes the optional
        ''' parts: IxlezaUserIDs, LicenceLevel and TecDoc. It overwrites LicenceData on row ID=1.
        ''' There is no Try, so database or encryption errors reach the caller.
        ''' </summary>
        Public Sub SaveLicence()
            Dim xd2 As New XmlDocument

            Dim xDeclaration As XmlDeclaration = xd2.CreateXmlDeclaration("1.0", Nothing, Nothing)
            xd2.AppendChild(xDeclaration)

            Dim xRoot As XmlElement = xd2.CreateElement("Ixleza7")
            xd2.AppendChild(xRoot)

            Dim xNodeLicence As XmlNode = xd2.CreateElement("Licence")
            Dim xAttr As XmlAttribute

            ' OwnerID is written both as an attribute and used below as the encryption key.
            xAttr = xd2.CreateAttribute("OwnerICO")
            xAttr.Value = OwnerID
            xNodeLicence.Attributes.Append(xAttr)

            xAttr = xd2.CreateAttribute("IxlezaUserIDs")
            xAttr.Value = SupportUserIDsList
            xNodeLicence.Attributes.Append(xAttr)

            xAttr = xd2.CreateAttribute("LicenceLevel")
            ' The enum is stored as its integer value, which is the form LoadLicence reads back
            ' with ToInt32.
            xAttr.Value = CInt(LicenceLevel)
            xNodeLicence.Attributes.Append(xAttr)

            ' Attributes must be appended before this, and child nodes may follow. The final order
            ' is OwnerICO, IxlezaUserIDs, LicenceLevel, then UserLimitation, ServerSide and
            ' ClientSide.
            xRoot.AppendChild(xNodeLicence)

            Dim xUserLimitation As XmlNode = xd2.CreateElement("UserLimitation")
            xAttr = xd2.CreateAttribute("UniqueUserCount")
            xAttr.Value = UserLimitation.UsersUnique
            xUserLimitation.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("TotalUserCount")
            xAttr.Value = UserLimitation.UsersTotal
            xUserLimitation.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("UseUserCountRestriction")
            ' Booleans are written as 1 or 0, because LoadLicence treats only a value equal to 1
            ' as True.
            xAttr.Value = If(UserLimitation.UserCountRestricted, 1, 0)
            xUserLimitation.Attributes.Append(xAttr)
            xNodeLicence.AppendChild(xUserLimitation)


            ' The ServerSide children and their attribute names must match the SelectSingleNode
            ' paths in LoadLicence exactly, or a later load will fail.
            Dim xServer As XmlNode = xd2.CreateElement("ServerSide")
            Dim xServerChild As XmlNode

            xServerChild = xd2.CreateElement("PrintServer")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ServerLicence.PrintServer.UserCountDependence, 1, 0)
            xServerChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ServerLicence.PrintServer.AccessAllowed, 1, 0)
            xServerChild.Attributes.Append(xAttr)
            xServer.AppendChild(xServerChild)


            xServerChild = xd2.CreateElement("PhoneServer")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ServerLicence.PhoneServer.UserCountDependence, 1, 0)
            xServerChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ServerLicence.PhoneServer.AccessAllowed, 1, 0)
            xServerChild.Attributes.Append(xAttr)
            xServer.AppendChild(xServerChild)


            xServerChild = xd2.CreateElement("CallRecordServer")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ServerLicence.CallRecordServer.UserCountDependence, 1, 0)
            xServerChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ServerLicence.CallRecordServer.AccessAllowed, 1, 0)
            xServerChild.Attributes.Append(xAttr)
            xServer.AppendChild(xServerChild)

            xNodeLicence.AppendChild(xServer)

            'Client side
            Dim xClient As XmlNode = xd2.CreateElement("ClientSide")
            Dim xClientChild As XmlNode

            xClientChild = xd2.CreateElement("Cross")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ClientLicence.Cross.UserCountDependence, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ClientLicence.Cross.AccessAllowed, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xClient.AppendChild(xClientChild)

            xClientChild = xd2.CreateElement("Ucetnictvi_Majetek")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ClientLicence.Ucetnictvi_Majetek.UserCountDependence, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ClientLicence.Ucetnictvi_Majetek.AccessAllowed, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xClient.AppendChild(xClientChild)

            xClientChild = xd2.CreateElement("Dochazka")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ClientLicence.Dochazka.UserCountDependence, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ClientLicence.Dochazka.AccessAllowed, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xClient.AppendChild(xClientChild)

            xClientChild = xd2.CreateElement("Personalistika")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ClientLicence.Personalistika.UserCountDependence, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ClientLicence.Personalistika.AccessAllowed, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xClient.AppendChild(xClientChild)

            xClientChild = xd2.CreateElement("SpravceSkladu")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ClientLicence.SpravceSkladu.UserCountDependence, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ClientLicence.SpravceSkladu.AccessAllowed, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xClient.AppendChild(xClientChild)

            xClientChild = xd2.CreateElement("AdvancedComparator")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ClientLicence.AdvancedComparator.UserCountDependence, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ClientLicence.AdvancedComparator.AccessAllowed, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xClient.AppendChild(xClientChild)

            xClientChild = xd2.CreateElement("AdvancedReporting")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ClientLicence.AdvancedReporting.UserCountDependence, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ClientLicence.AdvancedReporting.AccessAllowed, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xClient.AppendChild(xClientChild)

            ' TecDoc is always written, so a licence saved here never uses LoadLicence's
            ' absent-TecDoc defaults.
            xClientChild = xd2.CreateElement("TecDoc")
            xAttr = xd2.CreateAttribute("UserCountDependence")
            xAttr.Value = If(ClientLicence.TecDoc.UserCountDependence, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xAttr = xd2.CreateAttribute("Allowed")
            xAttr.Value = If(ClientLicence.TecDoc.AccessAllowed, 1, 0)
            xClientChild.Attributes.Append(xAttr)
            xClient.AppendChild(xClientChild)

            xNodeLicence.AppendChild(xClient)

            ' The whole XML document, including the declaration, is serialised to memory so its
            ' bytes can be encrypted as one block.
            Dim ms As New MemoryStream
            xd2.Save(ms)

            Using Sqlc As New NSCore.SQLClient.SQLCommand(New NSCore.SQLClient.SQLConnection(iConnectionString))
                Sqlc.CommandText = "UPDATE Global_SidloFirmy SET LicenceData=@data WHERE ID=1 "
                ' The bytes are encrypted with OwnerID as the key and passed as a parameter, so
                ' the binary value is not placed in the SQL text.
                Sqlc.Parameters.AddWithValue("@data", Encryptor.Encrypt(ms.ToArray, OwnerID))
                Sqlc.ExecuteNonQuery()
            End Using

            ms = Nothing

        End Sub

        ''' <summary>
        ''' Checks only the IDs collected by earlier LoadLicence calls on this object. Before any
        ''' load it returns False for every ID.
        ''' </summary>
        Public Function VerifySupportIDExist(IDUser As Integer) As Boolean
            Return SupportUserIDsCollection.Contains(IDUser)
        End Function
    End Class


End Namespace
