''' <summary>
''' Builds the fixed menu of clinic specialities, each pairing a display name with a geometry
''' resource and a ClinicTypes value. The constructor fills the list at once, choosing the English
''' or the Spanish names from Setting.Util.CurID. Both branches add the same 15 entries in the same
''' order with identical PathData and Type, so an index or Type picked in one language points to the
''' same speciality in the other. Name is not unique: two entries share the same text, so code that
''' must tell specialities apart should compare Type rather than Name.
''' </summary>
Public Class SpecialityList
    Inherits List(Of Speciality)
    Public Sub New()
        ' Only a CurID of exactly 0 selects the English names; any other value, including an
        ' unknown one, falls through to the Spanish names.
        If Setting.Util.CurID = 0 Then
            ' The order of these Add calls is the menu order, and it must stay aligned with the
            ' Else branch so that, for example, index 6 is Cardiology in both languages.
            Me.Add(New Speciality With {.Name = "Dentistry", .PathData = RES.Geometry_Menu_Dentex, .Type = ClinicTypes.Dentex})
            Me.Add(New Speciality With {.Name = "Pediatric", .PathData = RES.Geometry_Menu_Pedic, .Type = ClinicTypes.Pedic})
            Me.Add(New Speciality With {.Name = "Optometry", .PathData = RES.Geometry_Menu_Optic, .Type = ClinicTypes.Optic})
            Me.Add(New Speciality With {.Name = "Neurology", .PathData = RES.Geometry_Menu_Neurology, .Type = ClinicTypes.Neurology})
            Me.Add(New Speciality With {.Name = "Dermatology", .PathData = RES.Geometry_Menu_Skin, .Type = ClinicTypes.Skin})
            Me.Add(New Speciality With {.Name = "Plástic", .PathData = RES.Geometry_Menu_Cosmetic, .Type = ClinicTypes.Cosmetic})
            Me.Add(New Speciality With {.Name = "Cardiology", .PathData = RES.Geometry_Mini_Heartbeat, .Type = ClinicTypes.Cardiology})
            Me.Add(New Speciality With {.Name = "Urology", .PathData = RES.Geometry_Mini_Urology, .Type = ClinicTypes.Urology})
            Me.Add(New Speciality With {.Name = "Otolaryngology", .PathData = RES.Geometry_Mini_Otolaryngology, .Type = ClinicTypes.otolaryngology})
            Me.Add(New Speciality With {.Name = "Gynecologist", .PathData = RES.Geometry_Mini_Gynecology, .Type = ClinicTypes.Gynecologist})
            Me.Add(New Speciality With {.Name = "Mental_Health", .PathData = RES.Geometry_Mini_Mental, .Type = ClinicTypes.Mental})
            Me.Add(New Speciality With {.Name = "Respiratory", .PathData = RES.Geometry_Mini_Respiratory, .Type = ClinicTypes.Respiratory})
            ' This Pediatric entry uses ClinicTypes.Pediatric and the Mini geometry, while the
            ' earlier Pediatric entry uses ClinicTypes.Pedic and the Menu geometry, so their names
            ' match but their types differ.
            Me.Add(New Speciality With {.Name = "Pediatric", .PathData = RES.Geometry_Mini_Pediatric, .Type = ClinicTypes.Pediatric})
            Me.Add(New Speciality With {.Name = "Endocrinology", .PathData = RES.Geometry_Mini_Endocrinology, .Type = ClinicTypes.Endocrinology})
            Me.Add(New Speciality With {.Name = "Gastroenterology", .PathData = RES.Geometry_Mini_Gastroenterology, .Type = ClinicTypes.Gastroenterology})
        Else
            ' This branch mirrors the one above entry for entry, changing only the Name text; a
            ' speciality added to one branch needs a matching line here at the same position.
            Me.Add(New Speciality With {.Name = "Odontología", .PathData = RES.Geometry_Menu_Dentex, .Type = ClinicTypes.Dentex})
            Me.Add(New Speciality With {.Name = "Pediatria", .PathData = RES.Geometry_Menu_Pedic, .Type = ClinicTypes.Pedic})
            Me.Add(New Speciality With {.Name = "Optometria", .PathData = RES.Geometry_Menu_Optic, .Type = ClinicTypes.Optic})
            Me.Add(New Speciality With {.Name = "Neurologia", .PathData = RES.Geometry_Menu_Neurology, .Type = ClinicTypes.Neurology})
            Me.Add(New Speciality With {.Name = "Dermatologia", .PathData = RES.Geometry_Menu_Skin, .Type = ClinicTypes.Skin})
            Me.Add(New Speciality With {.Name = "Cirugía plástica", .PathData = RES.Geometry_Menu_Cosmetic, .Type = ClinicTypes.Cosmetic})
            Me.Add(New Speciality With {.Name = "Cardiologia", .PathData = RES.Geometry_Mini_Heartbeat, .Type = ClinicTypes.Cardiology})
            Me.Add(New Speciality With {.Name = "Urologia", .PathData = RES.Geometry_Mini_Urology, .Type = ClinicTypes.Urology})
            Me.Add(New Speciality With {.Name = "Otorrinolaringologia", .PathData = RES.Geometry_Mini_Otolaryngology, .Type = ClinicTypes.otolaryngology})
            Me.Add(New Speciality With {.Name = "Ginecologia", .PathData = RES.Geometry_Mini_Gynecology, .Type = ClinicTypes.Gynecologist})
            Me.Add(New Speciality With {.Name = "Salud_mental", .PathData = RES.Geometry_Mini_Mental, .Type = ClinicTypes.Mental})
            Me.Add(New Speciality With {.Name = "Respiratorio", .PathData = RES.Geometry_Mini_Respiratory, .Type = ClinicTypes.Respiratory})
            Me.Add(New Speciality With {.Name = "Pediatria", .PathData = RES.Geometry_Mini_Pediatric, .Type = ClinicTypes.Pediatric})
            Me.Add(New Speciality With {.Name = "Endocrinalogia", .PathData = RES.Geometry_Mini_Endocrinology, .Type = ClinicTypes.Endocrinology})
            Me.Add(New Speciality With {.Name = "Gastroenterología", .PathData = RES.Geometry_Mini_Gastroenterology, .Type = ClinicTypes.Gastroenterology})
        End If
    End Sub
End Class
''' <summary>
''' One entry of the speciality list, with no behaviour of its own.
''' </summary>
Public Class Speciality
    Public Property Name As String

    ''' <summary>
    ''' This is a string drawn from the RES geometry resources, not a file path.
    ''' </summary>
    Public Property PathData As String

    ''' <summary>
    ''' This is the value to compare when identifying a speciality, since Name changes with language
    ''' and repeats.
    ''' </summary>
    Public Property Type As ClinicTypes
End Class
