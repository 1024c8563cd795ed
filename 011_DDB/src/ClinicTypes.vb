''' <summary>
''' The speciality a clinic runs under; the parts compare Generals.ClinicType, ApplicationType and
''' Speciality.Type against it.
''' </summary>
Public Enum ClinicTypes
    Dentex
    Dental
    Pedic
    Optic
    Neurology
    Skin
    Cosmetic
    Cardiology
    Urology
    otolaryngology
    Gynecologist
    Mental
    Respiratory
    Pediatric
    Endocrinology
    Gastroenterology
    Child
    Entertaiment
    MyReference
    AllAmerican
    PrimaryCareCenters
    SchoolCare
    Network
    Clinic
    Education
    Pedo
    Endo
    Perio
    Ortho
End Enum
