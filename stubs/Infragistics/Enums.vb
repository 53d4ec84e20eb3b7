' Stand-in for the Infragistics library (not the vendor's code): the enums that the designer code
' of the program sets. They only carry the value; the controls draw as plain Windows Forms ones.
Namespace Infragistics.Win
    Public Enum GradientStyle
        None = 0
        Horizontal = 1
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        Solid = 1
    End Enum

    Public Enum TextRenderingMode
        [Default] = 0
        GDI = 1
    End Enum

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum ButtonDisplayStyle
        [Default] = 0
        Always = 1
    End Enum

    Public Enum UIElementButtonStyle
        [Default] = 0
        VisualStudio2005Button = 1
        Office2007Button = 2
        Office2007SplitButtonDropDown = 3
    End Enum
End Namespace
