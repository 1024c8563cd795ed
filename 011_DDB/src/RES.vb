''' <summary>
''' The icon geometries (path data) of the specialities. The path data is not in the repository:
''' each is an entry of the string table, "" while the table lacks it.
''' </summary>
Public NotInheritable Class RES
    ''' <summary>
    ''' Each property is read once, on first use of RES, from the string table under its own name
    ''' through NameOf. Renaming a property changes the key it looks up, and it reads "" until the
    ''' table has an entry under the new name.
    ''' </summary>
    Public Shared ReadOnly Property Geometry_Menu_Dentex As String = StringTable.Lookup(NameOf(Geometry_Menu_Dentex))
    Public Shared ReadOnly Property Geometry_Menu_Pedic As String = StringTable.Lookup(NameOf(Geometry_Menu_Pedic))
    Public Shared ReadOnly Property Geometry_Menu_Optic As String = StringTable.Lookup(NameOf(Geometry_Menu_Optic))
    Public Shared ReadOnly Property Geometry_Menu_Neurology As String = StringTable.Lookup(NameOf(Geometry_Menu_Neurology))
    Public Shared ReadOnly Property Geometry_Menu_Skin As String = StringTable.Lookup(NameOf(Geometry_Menu_Skin))
    Public Shared ReadOnly Property Geometry_Menu_Cosmetic As String = StringTable.Lookup(NameOf(Geometry_Menu_Cosmetic))
    ''' <summary>
    ''' The Mini entries follow the same rule: a missing key gives "" instead of path data, so an
    ''' icon bound to it draws nothing.
    ''' </summary>
    Public Shared ReadOnly Property Geometry_Mini_Heartbeat As String = StringTable.Lookup(NameOf(Geometry_Mini_Heartbeat))
    Public Shared ReadOnly Property Geometry_Mini_Urology As String = StringTable.Lookup(NameOf(Geometry_Mini_Urology))
    Public Shared ReadOnly Property Geometry_Mini_Otolaryngology As String = StringTable.Lookup(NameOf(Geometry_Mini_Otolaryngology))
    Public Shared ReadOnly Property Geometry_Mini_Gynecology As String = StringTable.Lookup(NameOf(Geometry_Mini_Gynecology))
    Public Shared ReadOnly Property Geometry_Mini_Mental As String = StringTable.Lookup(NameOf(Geometry_Mini_Mental))
    Public Shared ReadOnly Property Geometry_Mini_Respiratory As String = StringTable.Lookup(NameOf(Geometry_Mini_Respiratory))
    Public Shared ReadOnly Property Geometry_Mini_Pediatric As String = StringTable.Lookup(NameOf(Geometry_Mini_Pediatric))
    Public Shared ReadOnly Property Geometry_Mini_Endocrinology As String = StringTable.Lookup(NameOf(Geometry_Mini_Endocrinology))
    Public Shared ReadOnly Property Geometry_Mini_Gastroenterology As String = StringTable.Lookup(NameOf(Geometry_Mini_Gastroenterology))
End Class
