''' <summary>
''' Subclasses Telerik's RadButton and declares no members of its own.
''' </summary>
Public Class RoomThumbButton
    Inherits Telerik.Windows.Controls.RadButton

End Class
