' Stand-in for DevComponents DotNetBar (commercial, not to be had here): the enums the program names,
' plus one small type for each namespace the program imports without using anything from it.

Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        OfficeXP
        Office2003
        VS2005
        Office2007
        Office2010
        Windows7
        Metro
        StyleManagerControlled
    End Enum

    Public Enum eStyle
        Office2007Blue
        Office2007Silver
        Office2007Black
        Office2010Silver
        Office2010Blue
        Office2010Black
        Windows7Blue
        Metro
        OfficeMobile2014
        Office2016
        Office2016Black
    End Enum

    Public Enum eItemAlignment
        Near
        Center
        Far
    End Enum

    Public Enum eSymbolSet
        Awesome
        Material
    End Enum

    ' frmSetup also sets a colour by number (CType(3, eButtonColor)); only the look depends on it.
    Public Enum eButtonColor
        None
        Flat
        Office2007WithBackground
        Office2010BlueWithBackground
        Orange
        OrangeWithBackground
    End Enum

    Public Enum eButtonStyle
        [Default]
        TextOnlyAlways
        ImageAndText
    End Enum

    Public Enum eButtonTextAlignment
        Center
        Left
        Right
    End Enum

    Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
        All = 15
    End Enum

    Public Enum eBorderType
        None
        SingleLine
        DoubleLine
    End Enum

    Public Enum ePopupSide
        [Default]
        Left
        Right
        Top
        Bottom
    End Enum

    Public Enum ePopupType
        Menu
        ToolBar
        Container
    End Enum

    Public Enum eProgressBarItemColor
        Normal
        Paused
        [Error]
    End Enum

    Public Enum eShortcut
        None
        F2
        AltDown
        AltDownArrow
    End Enum

    Public Enum eCheckBoxStyle
        CheckBox
        RadioButton
    End Enum

    Public Enum eSplitterStyle
        [Default]
        Office2007
    End Enum

End Namespace

Namespace DevComponents.DotNetBar.Keyboard
    ' The program imports this namespace but uses nothing from it.
    Public Class KeyboardPlaceholder
    End Class
End Namespace

Namespace DevComponents.WinForms
    ' The program imports this namespace but uses nothing from it.
    Public Class WinFormsPlaceholder
    End Class
End Namespace
