''' <summary>
''' The staff-account rules of the users pane: the rights each permission level grants, a worker's
''' rights rows at a level, and the strength of a password.
''' </summary>
Public NotInheritable Class UserRules
    ''' <summary>See, Add, Edit, Delete at a level: 1 everything, 2 no delete, 3 see and add, 4 see only, any other none.</summary>
    Public Shared Function LevelRights(level As Integer) As Boolean()
        Select Case level
            Case 1
                Return {True, True, True, True}
            Case 2
                Return {True, True, True, False}
            Case 3
                Return {True, True, False, False}
            Case 4
                Return {True, False, False, False}
            Case Else
                Return {False, False, False, False}
        End Select
    End Function

    ''' <summary>The worker's rights rows at a level: one per feature of the library, with the level's rights.</summary>
    Public Shared Function ApplyLevel(library As IEnumerable(Of PERM), userId As Integer, level As Integer) As List(Of PERM)
        Dim r As Boolean() = LevelRights(level)
        Return library.Select(Function(p) New PERM With {.Feature = p.Feature, .FeatureId = p.FeatureId, .Grp = p.Grp, .USID = userId,
                                                          .See = r(0), .Add = r(1), .Edit = r(2), .Delete = r(3)}).ToList()
    End Function

    ''' <summary>How many kinds of character the password holds: lower case, upper case, digits, others (0 to 4).</summary>
    Public Shared Function PasswordStrength(password As String) As Integer
        If String.IsNullOrEmpty(password) Then Return 0
        Dim kinds As Integer = 0
        If password.Any(AddressOf Char.IsLower) Then kinds += 1
        If password.Any(AddressOf Char.IsUpper) Then kinds += 1
        If password.Any(AddressOf Char.IsDigit) Then kinds += 1
        If password.Any(Function(c) Not Char.IsLetterOrDigit(c)) Then kinds += 1
        Return kinds
    End Function
End Class
