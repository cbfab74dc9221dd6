' Stand-in for the host's control library: thin subclasses of the Windows Forms controls.

Namespace com.sap.bi.et.wad.ui.Forms
    Public Class Form
        Inherits System.Windows.Forms.Form
    End Class

    Public Class Button
        Inherits System.Windows.Forms.Button
        Public Property Appearance As Syncfusion.Windows.Forms.ButtonAppearance
        Public Property ComboEditBackColor As Color
        Public Property UseVisualStyle As Boolean
    End Class

    Public Class ListView
        Inherits System.Windows.Forms.ListView
    End Class

    Public Class ColumnHeader
        Inherits System.Windows.Forms.ColumnHeader
    End Class

    Public Class Panel
        Inherits System.Windows.Forms.Panel
    End Class

    Public Class PictureBox
        Inherits System.Windows.Forms.PictureBox
    End Class

    Public Class AccessibleLabel
        Inherits System.Windows.Forms.Label
    End Class
End Namespace

' Stand-in for the one member of a third-party control library that the designer file sets.
Namespace Syncfusion.Windows.Forms
    Public Enum ButtonAppearance
        Office2000
    End Enum
End Namespace
