Namespace My.Resources
    ''' <summary>
    ''' The program's resources that DDB reads. The sound files are not in the repository, so the
    ''' two sounds are Nothing and nothing is played.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property WrongPassS As IO.UnmanagedMemoryStream
            Get
                Return Nothing
            End Get
        End Property
        Friend ReadOnly Property warning As IO.UnmanagedMemoryStream
            Get
                Return Nothing
            End Get
        End Property
    End Module

    ''' <summary>Labels of the bill types.</summary>
    Friend Module MasterSheet
        Friend Const Telecom As String = "Telecom"
        Friend Const Water As String = "Water"
        Friend Const Electricity As String = "Electricity"
        Friend Const Rent As String = "Rent"
        Friend Const Refurbishment As String = "Refurbishment"
    End Module

    ''' <summary>Message texts (string-table entries).</summary>
    Friend Module Messages
        Friend ReadOnly Property syncproccesses As String = StringTable.Lookup(NameOf(syncproccesses))
    End Module
End Namespace
