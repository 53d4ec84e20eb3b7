' Contract for reclamation objects: a Session, an ID and state flags, with SQLLoad and two
' SQLStore overloads, one of which takes a Session.
Namespace Documents.Reclamations
Public Interface iReclamation
    Property CSI As Session
    ReadOnly Property ID As Integer
    ReadOnly Property IsNew As Boolean
    Property Loaded As Boolean
    ReadOnly Property Edited As Boolean

    Sub SQLLoad()
    Sub SQLStore()
    Sub SQLStore(CSI As Session)
End Interface
End Namespace
