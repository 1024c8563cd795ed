' Defines six immutable generic pairs, each holding one named value and an Id, that compare and
' hash by value so instances can serve as dictionary keys, grouping keys or Distinct items. Each
' constructor sets both read-only properties once, and ToString, GetHashCode and both Equals
' overloads read those same two properties, so equal instances always produce equal hashes. The
' classes share one pattern and differ only in the first property's name and the hash seed.
' Equality never crosses classes or generic arguments, because the object overload casts to its
' own closed type first.
Imports DORVALIN
Namespace Global.PRILEFEN.DENTEX.WPF.BusinessObject
    Class AssemblyInfoAttribute
        Inherits Attribute
        Public Sub New(ByVal str As String)

        End Sub
    End Class

#Region "Common Query Models"

#Region "Generic Anonymous Type"
    ''' <summary>
    ''' The debugger shows both properties from this expression, while ToString gives the same pair
    ''' in a comma-separated form without a space.
    ''' </summary>
    <System.Diagnostics.DebuggerDisplay("InfectionName={InfectionName}, Id={Id}")> _
    Friend NotInheritable Class InfectionNameQueryModel(Of T1, T2)
        Implements IEquatable(Of InfectionNameQueryModel(Of T1, T2))

        Public ReadOnly Property InfectionName As T1

        Public ReadOnly Property Id As T2
        ''' <summary>
        ''' Both values are fixed here; read-only auto-properties cannot be set later, which keeps
        ''' the hash stable while an instance sits in a hashed collection.
        ''' </summary>
        Public Sub New(ByVal pTTName As T1, ByVal pID As T2)
            InfectionName = pTTName
            Id = pID
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("InfectionName={0},Id={1}", InfectionName, Id)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The running value is a Long, so the multiply cannot overflow Integer. Each step
            ' folds the Long back to 32 bits through Long.GetHashCode, which XORs its high and low
            ' halves. The next multiply is then at most about 2^31 times 1.52e9, which still fits
            ' in a Long, and CInt on the final value cannot overflow.
            Dim hashCode As Long = -1420630879
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T1).[Default].GetHashCode(InfectionName)).GetHashCode()
            ' ID names the Id property, since Visual Basic names are case-insensitive. A Nothing
            ' component hashes to 0 through the default comparer, so null pairs still hash without
            ' throwing.
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T2).[Default].GetHashCode(ID)).GetHashCode()
            Return CInt(hashCode)
        End Function

        ''' <summary>
        ''' Typed equality returns True at once for the same reference and False for Nothing.
        ''' Otherwise it compares the two components pairwise.
        ''' </summary>
        Public Overloads Function Equals(other As InfectionNameQueryModel(Of T1, T2)) As Boolean _
        Implements IEquatable(Of InfectionNameQueryModel(Of T1, T2)).Equals
            If Me Is other Then Return True

            If other Is Nothing Then
                Return False
            End If

            ' Object.Equals treats two Nothing values as equal, so ("a", Nothing) equals ("a",
            ' Nothing). Value-type components are boxed and compared by their own Equals, so Id 5
            ' matches 5.
            Return Object.Equals(InfectionName, other.InfectionName) AndAlso Object.Equals(ID, other.ID)
        End Function
        ''' <summary>
        ''' TryCast gives Nothing for any other type, including the same class closed over different
        ''' type arguments, so those cases fall to the typed overload's Nothing check and return
        ''' False.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Return Equals(TryCast(obj, InfectionNameQueryModel(Of T1, T2)))
        End Function

    End Class

    ''' <summary>
    ''' Same pattern as the class above with the first value named TTname, and a different seed so
    ''' equal contents in the two classes usually hash apart.
    ''' </summary>
    <System.Diagnostics.DebuggerDisplay("TTname={TTname}, Id={Id}")> _
    Friend NotInheritable Class TTnameQueryModel(Of T1, T2)
        Implements IEquatable(Of TTnameQueryModel(Of T1, T2))

        Public ReadOnly Property TTname As T1

        Public ReadOnly Property Id As T2
        Public Sub New(ByVal pTTName As T1, ByVal pID As T2)
            TTname = pTTName
            Id = pID
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("TTname={0},Id={1}", TTname, Id)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Same Long-then-fold hashing as above, starting from this class's own seed.
            Dim hashCode As Long = 1090427547
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T1).[Default].GetHashCode(TTname)).GetHashCode()
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T2).[Default].GetHashCode(ID)).GetHashCode()
            Return CInt(hashCode)
        End Function

        Public Overloads Function Equals(other As TTnameQueryModel(Of T1, T2)) As Boolean _
        Implements IEquatable(Of TTnameQueryModel(Of T1, T2)).Equals
            If Me Is other Then Return True

            If other Is Nothing Then
                Return False
            End If

            ' A TTnameQueryModel("x", 1) and an InfectionNameQueryModel("x", 1) are never equal,
            ' since the object overload's cast rejects the other class.
            Return Object.Equals(TTname, other.TTname) AndAlso Object.Equals(ID, other.ID)
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Return Equals(TryCast(obj, TTnameQueryModel(Of T1, T2)))
        End Function

    End Class


    ''' <summary>
    ''' Same pattern with the first value named treatmentname; mixed casing of that name elsewhere
    ''' in the class refers to the same property.
    ''' </summary>
    <System.Diagnostics.DebuggerDisplay("treatmentname={treatmentname}, Id={Id}")> _
    Friend NotInheritable Class treatmentnameQueryModel(Of T1, T2)
        Implements IEquatable(Of treatmentnameQueryModel(Of T1, T2))

        Public ReadOnly Property treatmentname As T1

        Public ReadOnly Property Id As T2
        Public Sub New(ByVal ptreatmentname As T1, ByVal pID As T2)
            treatmentname = ptreatmentname
            Id = pID
        End Sub

        Public Overrides Function ToString() As String
            ' TreatmentName here is the treatmentname property under case-insensitive lookup.
            Return String.Format("treatmentname={0},Id={1}", TreatmentName, Id)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Seed for this class; the combine steps match the classes above.
            Dim hashCode As Long = 1998400477
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T1).[Default].GetHashCode(TreatmentName)).GetHashCode()
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T2).[Default].GetHashCode(Id)).GetHashCode()
            Return CInt(hashCode)
        End Function

        Public Overloads Function Equals(other As treatmentnameQueryModel(Of T1, T2)) As Boolean _
        Implements IEquatable(Of treatmentnameQueryModel(Of T1, T2)).Equals
            If Me Is other Then Return True

            If other Is Nothing Then
                Return False
            End If

            ' Components are compared in declaration order and stop at the first mismatch through
            ' AndAlso.
            Return Object.Equals(TreatmentName, other.TreatmentName) AndAlso Object.Equals(Id, other.Id)
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Return Equals(TryCast(obj, treatmentnameQueryModel(Of T1, T2)))
        End Function

    End Class

    ''' <summary>
    ''' Same pattern with the first value named InfecTypename, assigned from a constructor parameter
    ''' that keeps the name pTTName.
    ''' </summary>
    <System.Diagnostics.DebuggerDisplay("InfecTypename={InfecTypename}, Id={Id}")> _
    Friend NotInheritable Class InfecTypenameQueryModel(Of T1, T2)
        Implements IEquatable(Of InfecTypenameQueryModel(Of T1, T2))

        Public ReadOnly Property InfecTypename As T1

        Public ReadOnly Property Id As T2
        Public Sub New(ByVal pTTName As T1, ByVal pID As T2)
            InfecTypename = pTTName
            Id = pID
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("InfecTypename={0},Id={1}", InfecTypename, Id)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Seed for this class; the combine steps match the classes above.
            Dim hashCode As Long = -1576740112
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T1).[Default].GetHashCode(InfecTypename)).GetHashCode()
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T2).[Default].GetHashCode(Id)).GetHashCode()
            Return CInt(hashCode)
        End Function

        Public Overloads Function Equals(other As InfecTypenameQueryModel(Of T1, T2)) As Boolean _
        Implements IEquatable(Of InfecTypenameQueryModel(Of T1, T2)).Equals
            If Me Is other Then Return True

            If other Is Nothing Then
                Return False
            End If

            ' Two instances built from equal inputs, such as ("t", 2) and ("t", 2), are equal here
            ' and hash alike through GetHashCode.
            Return Object.Equals(InfecTypename, other.InfecTypename) AndAlso Object.Equals(Id, other.Id)
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Return Equals(TryCast(obj, InfecTypenameQueryModel(Of T1, T2)))
        End Function

    End Class

    ''' <summary>
    ''' Same pattern with the first value named Start, which may be any type chosen by the caller
    ''' through T1.
    ''' </summary>
    <System.Diagnostics.DebuggerDisplay("Start={Start}, Id={Id}")> _
    Friend NotInheritable Class StartQueryModel(Of T1, T2)
        Implements IEquatable(Of StartQueryModel(Of T1, T2))

        Public ReadOnly Property Start As T1

        Public ReadOnly Property Id As T2
        Public Sub New(ByVal pStart As T1, ByVal pID As T2)
            Start = pStart
            Id = pID
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("Start={0},Id={1}", Start, Id)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Seed for this class; with a value-type T1 the default comparer hashes the value
            ' itself, without a null case.
            Dim hashCode As Long = -1738929549
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T1).[Default].GetHashCode(Start)).GetHashCode()
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T2).[Default].GetHashCode(Id)).GetHashCode()
            Return CInt(hashCode)
        End Function

        Public Overloads Function Equals(other As StartQueryModel(Of T1, T2)) As Boolean _
        Implements IEquatable(Of StartQueryModel(Of T1, T2)).Equals
            If Me Is other Then Return True

            If other Is Nothing Then
                Return False
            End If

            ' For value-type components, Object.Equals boxes both sides before it compares them,
            ' so a match depends on the component type's own Equals.
            Return Object.Equals(Start, other.Start) AndAlso Object.Equals(Id, other.Id)
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Return Equals(TryCast(obj, StartQueryModel(Of T1, T2)))
        End Function

    End Class

    ''' <summary>
    ''' Same pattern with the first value named Name, set from the constructor parameter pStart.
    ''' </summary>
    <System.Diagnostics.DebuggerDisplay("Name={Name}, Id={Id}")> _
    Friend NotInheritable Class NameQueryModel(Of T1, T2)
        Implements IEquatable(Of NameQueryModel(Of T1, T2))

        Public ReadOnly Property Name As T1

        Public ReadOnly Property Id As T2
        Public Sub New(ByVal pStart As T1, ByVal pID As T2)
            Name = pStart
            Id = pID
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("Name={0},Id={1}", Name, Id)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Seed for this class; as in the others, only the two properties feed the hash.
            Dim hashCode As Long = 788845665
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T1).[Default].GetHashCode(Name)).GetHashCode()
            hashCode = (hashCode * -1521134295 + EqualityComparer(Of T2).[Default].GetHashCode(Id)).GetHashCode()
            Return CInt(hashCode)
        End Function

        Public Overloads Function Equals(other As NameQueryModel(Of T1, T2)) As Boolean _
        Implements IEquatable(Of NameQueryModel(Of T1, T2)).Equals
            If Me Is other Then Return True

            If other Is Nothing Then
                Return False
            End If

            ' ID is the Id property here too, so this compares exactly what GetHashCode hashed,
            ' keeping the equal-objects-equal-hashes rule.
            Return Object.Equals(Name, other.Name) AndAlso Object.Equals(ID, other.ID)
        End Function
        ''' <summary>
        ''' Routes through the typed overload, so every equality call for this class shares one
        ''' comparison path.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Return Equals(TryCast(obj, NameQueryModel(Of T1, T2)))
        End Function

    End Class
#End Region

#End Region

End Namespace
