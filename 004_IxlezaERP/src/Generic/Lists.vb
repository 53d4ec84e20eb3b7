Imports Ixleza.ElvaLia.SQLClient

Namespace Generic
    ''' <summary>
    ''' Reads the shared list table a_Ciselnik, where each row belongs to a list (CiselnikID) and
    ''' holds values in Val_ columns.
    ''' </summary>
    Public Class List

        ''' <summary>
        ''' Returns value of the specified column of the list item.
        ''' </summary>
        ''' <param name="ID">ID of listitem</param>
        ''' <param name="Column">Column of the list item to be read. Default, 1.</param>
        ''' <returns>Val_{Column} from list on the ID = ID in Databases.a_Ciselnik table</returns>
        Public Shared Function GetItem(ID As Int32, Optional Column As Int32 = 1) As String
            Try
                Using cmd As New SQLCommand
                    Dim dr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    ' Column is pasted into the column name, so Column 3 reads Val_3. A column
                    ' that does not exist makes the query fail, which is caught and returns "".
                    cmd.CommandText = "SELECT Val_" & Column & " from a_Ciselnik with (nolock) where ID=" & ID
                    dr = cmd.ExecuteReader
                    ' A missing ID gives "", the same as an error or a blank value, so callers
                    ' cannot tell these cases apart.
                    If dr.Read Then
                        GetItem = dr("Val_" & Column).ToString().Trim
                    Else
                        GetItem = ("")
                    End If
                    dr.Close()

                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                Return ("")
            End Try
        End Function

        ''' <summary>
        ''' Method that try to find string in list specified by list item ID.
        ''' </summary>
        ''' <param name="IDList">Type of Listitem</param>
        ''' <param name="SearchFor">String to search for in the list.</param>
        ''' <param name="Direction">Direction of the wild char, see TextSearchDirection for more information.</param>
        ''' <param name="Column">Column of the list item, to be searched in. Default, 1.</param>
        ''' <returns>ID of found item or -1 if item was not found.</returns>
        Public Shared Function FindItem(IDList As ListType, SearchFor As String,
                                        Optional ByVal Direction As Ixleza.ElvaLia.General.TextSearchDirection = Ixleza.ElvaLia.General.TextSearchDirection.StartsWith,
                                        Optional Column As Int32 = 1) As Int32

            ' Adds LIKE wildcards; for example, "abc" with Contain becomes "%abc%". Any % or _
            ' inside SearchFor still acts as a wildcard, even with Equal.
            Select Case Direction
                Case Ixleza.ElvaLia.General.TextSearchDirection.Contain
                    SearchFor = "%" & SearchFor & "%"
                Case Ixleza.ElvaLia.General.TextSearchDirection.StartsWith
                    SearchFor = SearchFor & "%"
                Case Ixleza.ElvaLia.General.TextSearchDirection.EndsWith
                    SearchFor = "%" & SearchFor
                Case Ixleza.ElvaLia.General.TextSearchDirection.Equal
                    ' Equal leaves the text unchanged, but the comparison still goes through LIKE.
                    SearchFor = SearchFor
            End Select

            Try
                ' The CiselnikID filter uses the numeric value of IDList. There is no ORDER BY, so
                ' when several rows match, the query does not fix which ID comes back.
                Using cmd As New SQLCommand("SELECT ID FROM a_Ciselnik with (nolock) where VAL_" & Column & " like @SEARCHFOR AND CiselnikID=" & IDList)
                    cmd.AddParameter("@SEARCHFOR", SqlDbType.NVarChar, SearchFor)
                    Return cmd.ScalarInt32(-1)
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                Return -1
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Class for logical combination of items in a_Ciselnik table.
    ''' </summary>
    Public Class ListItem
        ''' <summary>
        ''' Value links the CiselnikID from Databases.a_Ciselnik table.
        ''' </summary>
        Private _ID As ListType = ListType._NA
        ''' <summary>
        ''' Name of list specified by the ID.
        ''' </summary>
        Private _Name As String = ""
        ''' <summary>
        ''' ID of the item row in a_Ciselnik
        ''' </summary>
        Public Property ItemID As Int32 = -1
        ''' <summary>
        '''  Value in property Val_1 of a_Ciselnik row (ItemID)
        ''' </summary>
        Public Property V1 As String = ""
        ''' <summary>
        '''  Value in property Val_2 of a_Ciselnik row (ItemID)
        ''' </summary>
        Public Property V2 As String = ""
        ''' <summary>
        '''  Value in property Val_3 of a_Ciselnik row (ItemID)
        ''' </summary>
        Public Property V3 As String = ""
        ''' <summary>
        '''  Value in property Val_4 of a_Ciselnik row (ItemID)
        ''' </summary>
        Public Property V4 As String = ""
        ''' <summary>
        '''  Value in property Val_5 of a_Ciselnik row (ItemID)
        ''' </summary>
        Public Property V5 As String = ""
        ''' <summary>
        '''  Value in property Val_6 of a_Ciselnik row (ItemID)
        ''' </summary>
        Public Property V6 As String = ""
        ''' <summary>
        '''  Value in property Val_7 of a_Ciselnik row (ItemID)
        ''' </summary>
        Public Property V7 As String = ""
        ''' <summary>
        '''  Value in property Val_8 of a_Ciselnik row (ItemID)
        ''' </summary>
        Public Property V8 As String = ""

        Public ReadOnly Property ID As ListType
            Get
                Return _ID
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        ''' <summary>
        ''' Describes a list without an item: ItemID stays -1 and every value stays "".
        ''' </summary>
        Public Sub New(ByVal ID As ListType, ByVal Name As String)
            _ID = ID
            _Name = Name
        End Sub

        ''' <summary>
        ''' Fills one a_Ciselnik row; V1 to V8 match Val_1 to Val_8.
        ''' </summary>
        Public Sub New(ByVal ID As ListType, ByVal Name As String, ByVal ItemID As Int32, ByVal V1 As String, ByVal V2 As String, ByVal V3 As String, ByVal V4 As String, ByVal V5 As String, ByVal V6 As String, ByVal V7 As String, ByVal V8 As String)
            Me.New(ID, Name)
            Me.ItemID = ItemID
            Me.V1 = V1
            Me.V2 = V2
            Me.V3 = V3
            Me.V4 = V4
            Me.V5 = V5
            Me.V6 = V6
            Me.V7 = V7
            Me.V8 = V8
        End Sub

    End Class

End Namespace
