''' <summary>
''' Marks infection items and treatments with the current person's id and removes that mark, while
''' keeping each type's ExtraProperty list of ids in step. The Set overloads write
''' DDB.Generals.Global_Person_Id into an empty id, or replace a foreign id with the result of
''' RemoveLastCharacter. They add the person id to the type's ExtraProperty when In_Same_Clinic does
''' not find it there, then save through DDB.Generals.dbs. The Unset overloads turn the person id
''' into DDB.c_Reserved_Counter and clear the field when nothing else remains.
''' </summary>
Public Class I_Pro_Setters


    ''' <summary>
    ''' Returns True on every path, and SaveChanges runs even when no branch changed anything.
    ''' </summary>
    Public Shared Function SetClinicTypeFor_iPro_ID(InfItem As DDB.InfectionItems1)

        Dim isSet As Boolean = False
        If String.IsNullOrEmpty(InfItem.I_Pro_ID) Then

            InfItem.I_Pro_ID = DDB.Generals.Global_Person_Id
            isSet = True

        ElseIf Not InfItem.I_Pro_ID.In_Same_Clinic(DDB.Generals.Global_Person_Id) Then

            isSet = True
            InfItem.I_Pro_ID = InfItem.I_Pro_ID.RemoveLastCharacter(DDB.Generals.Foreign_Key_Length(CInt(DDB.Generals.Clinic_Type)), DDB.c_Reserved_Counter)

        End If

        ' Only a changed id refreshes InfectedItemsView and ExtraProperty; an id already
        ' In_Same_Clinic leaves both untouched.
        If isSet Then
            DDB.DataCollections.InfectedItemsView.AddOrUpd(InfItem)

            If InfItem.InfectionType1.ExtraProperty Is Nothing Then

                InfItem.InfectionType1.ExtraProperty = DDB.Generals.Global_Person_Id

            ElseIf Not InfItem.InfectionType1.ExtraProperty.In_Same_Clinic(DDB.Generals.Global_Person_Id) Then

                InfItem.InfectionType1.ExtraProperty &= DDB.Generals.Global_Person_Id

            End If

        End If

        Dim n As Integer = DDB.Generals.dbs.SaveChanges()

        Return True

    End Function

    Public Shared Function UnSetClinicTypeFor_iPro_ID(InfItem As DDB.InfectionItems1)

        Dim isSet As Boolean = True

        If InfItem.I_Pro_ID Is Nothing Then

            isSet = False

        Else

            If InfItem.I_Pro_ID = String.Empty Then

                InfItem.I_Pro_ID = Nothing

            Else

                ' Every occurrence is replaced. An id equal to Global_Person_Id becomes
                ' c_Reserved_Counter and is then cleared to Nothing below.
                Dim lrgId As String = InfItem.I_Pro_ID.Replace(DDB.Generals.Global_Person_Id, DDB.c_Reserved_Counter)

                InfItem.I_Pro_ID = lrgId

                If InfItem.I_Pro_ID = DDB.c_Reserved_Counter Then

                    InfItem.I_Pro_ID = Nothing

                End If
            End If

            ' Removal runs for empty and non-empty ids alike; only a Nothing id skips it. This
            ' overload never calls SaveChanges itself.
            Dim isRemoved As Boolean = DDB.DataCollections.InfectedItemsView.Remove(InfItem)

        End If

        ' Runs after the id was rewritten, so this item no longer counts as carrying
        ' Global_Person_Id in the check below; it runs even when isSet is False.
        I_Pro_Setters.UnSet_iProIdForRelatedmedItems(InfItem)

        Return isSet

    End Function
    Private Shared Sub UnSet_iProIdForRelatedmedItems(ByVal InfItem As DDB.InfectionItems1)

        Dim InfType As DDB.InfectionTypes1
        Dim typeId As Integer = InfItem.InfectionType1.clProperty_ID

        InfType = DDB.Generals.Zutype1.Where(Function(DrTyp As DDB.InfectionTypes1) DrTyp.clProperty_ID = typeId).FirstOrDefault()

        If Not InfType Is Nothing Then

            ' ExtraProperty loses the person id only when no item of the type has an I_Pro_ID
            ' exactly equal to it.
            If InfType.ExtraProperty IsNot Nothing AndAlso InfType.infectionitem1.Where(Function(dx) dx.I_Pro_ID = DDB.Generals.Global_Person_Id).Count() = 0 Then

                InfType.ExtraProperty = InfType.ExtraProperty.Replace(DDB.Generals.Global_Person_Id, "")

                If InfType.ExtraProperty = String.Empty Then
                    InfType.ExtraProperty = Nothing
                End If

            End If

        End If

        ' Clears the selection flag on every type, whichever branch ran above.
        DDB.Generals.Zutype1.SetAllIsSelected(False)

    End Sub


    Public Shared Function SetClinicTypeFor_iPro_ID(TrtItem As DDB.Treatment1)

        If TrtItem.T_Pro_ID Is Nothing Then

            TrtItem.T_Pro_ID = DDB.Generals.Global_Person_Id

            If TrtItem.TreatmentType1.ExtraProperty Is Nothing Then

                ' Appending to Nothing yields just the person id.
                TrtItem.TreatmentType1.ExtraProperty &= DDB.Generals.Global_Person_Id

            ElseIf Not TrtItem.TreatmentType1.ExtraProperty.In_Same_Clinic(DDB.Generals.Global_Person_Id) Then

                TrtItem.TreatmentType1.ExtraProperty &= DDB.Generals.Global_Person_Id

            End If

        ElseIf TrtItem.T_Pro_ID = String.Empty Then

            ' An empty id takes the person id but, unlike the Nothing case, leaves
            ' TreatmentType1.ExtraProperty as it is.
            TrtItem.T_Pro_ID = DDB.Generals.Global_Person_Id

        ElseIf Not TrtItem.T_Pro_ID.In_Same_Clinic(DDB.Generals.Global_Person_Id) Then

            TrtItem.T_Pro_ID = TrtItem.T_Pro_ID.RemoveLastCharacter(DDB.Generals.Foreign_Key_Length(CInt(DDB.Generals.Clinic_Type)), DDB.c_Reserved_Counter)

            If TrtItem.TreatmentType1.ExtraProperty Is Nothing Then

                TrtItem.TreatmentType1.ExtraProperty &= DDB.Generals.Global_Person_Id

            ElseIf Not TrtItem.TreatmentType1.ExtraProperty.In_Same_Clinic(DDB.Generals.Global_Person_Id) Then

                TrtItem.TreatmentType1.ExtraProperty &= DDB.Generals.Global_Person_Id

            End If

        End If

        Dim n As Integer = DDB.Generals.dbs.SaveChanges()


        Return True

    End Function


    Public Shared Function UnSetClinicTypeFor_iPro_ID(TrtItem As DDB.Treatment1)

        If TrtItem.T_Pro_ID Is Nothing Then
            ' Only a Nothing id returns False, and it skips the save; unlike the infection
            ' overload, no view or type list is touched here.
            Return False
        Else
            If TrtItem.T_Pro_ID = String.Empty Then

                TrtItem.T_Pro_ID = Nothing

            Else

                Dim lrgId As String = TrtItem.T_Pro_ID.Replace(DDB.Generals.Global_Person_Id, DDB.c_Reserved_Counter)

                TrtItem.T_Pro_ID = lrgId

                If TrtItem.T_Pro_ID = DDB.c_Reserved_Counter Then

                    TrtItem.T_Pro_ID = Nothing

                End If

            End If

            Dim n As Integer = DDB.Generals.dbs.SaveChanges()

        End If

        Return True


    End Function

End Class
