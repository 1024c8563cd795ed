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

    ''' <summary>Labels of the bill types (string-table entries).</summary>
    Friend Module MasterSheet
        Friend ReadOnly Property Telecom As String = StringTable.Lookup(NameOf(Telecom))
        Friend ReadOnly Property Water As String = StringTable.Lookup(NameOf(Water))
        Friend ReadOnly Property Electricity As String = StringTable.Lookup(NameOf(Electricity))
        Friend ReadOnly Property Rent As String = StringTable.Lookup(NameOf(Rent))
        Friend ReadOnly Property Refurbishment As String = StringTable.Lookup(NameOf(Refurbishment))
    End Module

    ''' <summary>Message texts (string-table entries).</summary>
    Friend Module Messages
        Friend ReadOnly Property syncproccesses As String = StringTable.Lookup(NameOf(syncproccesses))
    End Module
End Namespace
