' Index maintenance outcome: NoAction is 0, Reorganize 1, Rebuild 2, Err 9.
Namespace Database
Public Enum IndexRebuildResult
  NoAction
  Reorganize
  Rebuild
  Err = 9
End Enum
End Namespace
