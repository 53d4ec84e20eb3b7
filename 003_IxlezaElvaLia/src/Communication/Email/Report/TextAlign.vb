' Horizontal text alignment for email reports. Numbering starts at 1, so zero matches no member.
Namespace Communication.Email.Report

    Public Enum TextAlign
        Left = 1
        Right = 2
    End Enum

End Namespace
