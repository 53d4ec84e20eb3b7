Namespace Database
''' <summary>
''' Změnový typ pro zapisování do RSP z události
''' </summary>
Public Enum ChangeTypes

  ''' <summary>
  ''' Edit takes 0, so an unset value reads as Edit.
  ''' </summary>
  Edit

  Created = 5

  Delete = 9

End Enum
End Namespace
