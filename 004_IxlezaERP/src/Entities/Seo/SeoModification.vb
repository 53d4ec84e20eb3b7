' Declares two three-member enums; unassigned, their values run 0, 1, 2.
Namespace Entities.Seo
Public Enum SeoModification
    Ok
    Decrease
    Increase
End Enum

Public Enum SeoTextPart
    Prefix
    Root
    Sufix
End Enum
End Namespace
