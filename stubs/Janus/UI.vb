' Stand-in for the Janus Windows Forms controls: the shared enums of Janus.Windows.UI and
' Janus.Windows.UI.Dock that the designers name. They only carry a style value.

Namespace Janus.Windows.UI

    ''' <summary>A Boolean that can also inherit its value (Default) from an owner.</summary>
    Public Enum InheritableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum VisualStyle
        Standard = 0
        Office2003
        VS2005
        Office2007
        OfficeXP
        Office2010
    End Enum

    Public Enum DropDownAnimation
        None = 0
        Fade
    End Enum

End Namespace

Namespace Janus.Windows.UI.Dock

    Public Enum PanelVisualStyle
        Standard = 0
        Office2003
        VS2005
        Office2007
        Office2010
    End Enum

End Namespace
