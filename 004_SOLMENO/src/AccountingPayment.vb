''' <summary>
''' AccountingPayment builds payment-transaction rows (DDB.TrtTransaction) and spreads a cash amount
''' across them. Load_TRT and Load_INSURANCE_TRT each turn one DDB.Bias into a row, both starting
''' from the defaults in CreateDefaulTRT. DistributePayment takes rows whose ToPay is set and pays
''' them from availableCash, smallest first. It writes PayMol, PatSpcl, TrtCost and the payment link
''' onto the rows it receives, and may set canBeEdited on the matching biases. It returns only the
''' rows that received money.
''' </summary>
Public Class AccountingPayment

    Public Function DistributePayment(ByVal availableCash As Decimal,
                                     ByVal biasCollection As IEnumerable(Of DDB.Bias),
                                     ByVal selectedBiasTransactions As IEnumerable(Of DDB.TrtTransaction),
                                     ByVal thisTreatPayment As DDB.TreatPayment) As System.Threading.Tasks.Task(Of List(Of DDB.TrtTransaction))

        ' The work runs on a thread-pool task, so callers must await it; the passed rows and
        ' biases are changed on that background thread.
        Return Task.Run(Function()

                            Dim returnList As New List(Of DDB.TrtTransaction)

                            ' When selectedBiasTransactions is Nothing, the task returns an empty
                            ' list.
                            If selectedBiasTransactions IsNot Nothing Then
                                ' Rows without ToPay are skipped and never returned. Ascending
                                ' order pays small amounts in full first: with cash 300 and ToPay
                                ' 100 and 250, the 100 row is paid fully, the 250 row gets 200,
                                ' and any later rows get 0.
                                For Each trtItem As DDB.TrtTransaction In selectedBiasTransactions.Where(Function(t) t.ToPay.HasValue).OrderBy(Function(t) t.ToPay)

                                    ' The worker table is queried once per row.
                                    Dim toPayMo As Decimal = trtItem.ToPay.Value
                                    ' The matching worker's share percentage (SharePerc), or 0 when
                                    ' no worker has PersonId equal to DID or the share is not set.
                                    Dim tempWorkerCode As Integer = DDB.Generals.db.Workers.Where(Function(w) w.PersonId = trtItem.DID).Select(Function(w) w.SharePerc).FirstOrDefault.GetValueOrDefault()

                                    'Supose that selectedBiasTransaction has only 1 record for each trt
                                    If trtItem.TrtID IsNot Nothing Then
                                        Dim treatCode As Integer? = trtItem.TrtID
                                        ' Biases are matched by ID against the row's TrtID; the
                                        ' result is Nothing when no bias matches.
                                        Dim biasCorrespondToThisTrtItem As DDB.Bias = biasCollection.Where(Function(bc) bc.ID = treatCode).Select(Function(bc) bc).FirstOrDefault

                                        ' Full payment: cash covers the whole ToPay.
                                        If availableCash >= toPayMo Then

                                            trtItem.PayMol = toPayMo

                                            ' This takes the TrtSpcl percentage share out of a
                                            ' total that already includes it. For example, 110
                                            ' with TrtSpcl 10 gives 110*10/110 = 10.
                                            trtItem.PatSpcl = Math.Round(toPayMo * trtItem.TrtSpcl.Value / (trtItem.TrtSpcl.Value + 100), 2)

                                            trtItem.TrtCost = toPayMo - trtItem.PrinmoPat

                                            If tempWorkerCode > 0 Then
                                                ' For example, PayMol 200 and a share of 10 percent give
                                                ' wPrice 20.
                                                trtItem.wPrice = (trtItem.PayMol * tempWorkerCode) / 100
                                            End If

                                            ' Links the paid row to this payment.
                                            trtItem.PxpayId = thisTreatPayment.buulshitID

                                            'Now substract the available cash because we paid from the trtItem
                                            availableCash = availableCash -
                                                            toPayMo

                                            'add the trt item to the return list
                                            returnList.Add(trtItem)

                                            If biasCorrespondToThisTrtItem IsNot Nothing AndAlso thisTreatPayment.IsFinal = 3 Then
                                                biasCorrespondToThisTrtItem.canBeEdited = True
                                            End If

                                        ElseIf availableCash > 0 Then

                                            ' Partial payment: the row gets whatever cash remains.
                                            trtItem.PayMol = availableCash

                                            trtItem.PatSpcl = Math.Round(trtItem.PayMol.Value * trtItem.TrtSpcl.Value / (trtItem.TrtSpcl.Value + 100), 2)

                                            trtItem.TrtCost = trtItem.PayMol.Value - trtItem.PrinmoPat

                                            If tempWorkerCode > 0 Then
                                                trtItem.wPrice = (trtItem.PayMol * tempWorkerCode) / 100
                                            End If

                                            ' osFromPat is set only in this branch, and is 0 when
                                            ' no bias matches.
                                            trtItem.osFromPat = If(biasCorrespondToThisTrtItem?.OsFull_InsuranceMo, 0D)

                                            trtItem.PxpayId = thisTreatPayment.buulshitID

                                            ' The full ToPay is subtracted, so availableCash
                                            ' becomes zero or negative. Every later row then falls
                                            ' into the unpaid branch.
                                            availableCash = availableCash - toPayMo

                                            'And add the trt item to the return list
                                            returnList.Add(trtItem)

                                        Else

                                            ' Unpaid rows keep PatSpcl and TrtCost computed on the
                                            ' full ToPay, lose their payment link, and are left
                                            ' out of the returned list.
                                            trtItem.PayMol = 0

                                            trtItem.PatSpcl = Math.Round(toPayMo * trtItem.TrtSpcl.Value / (trtItem.TrtSpcl.Value + 100), 2)

                                            trtItem.TrtCost = toPayMo - trtItem.PrinmoPat

                                            trtItem.PxpayId = Nothing

                                        End If

                                        ' With IsFinal equal to 3, the matching bias is marked
                                        ' editable whichever payment branch ran.
                                        If thisTreatPayment.IsFinal = 3 Then
                                            Dim treatNumber As Integer = trtItem.TrtID.GetValueOrDefault()
                                            Dim biasToClose As DDB.Bias = biasCollection.Where(Function(bc) bc.ID = treatNumber).Select(Function(bc) bc).FirstOrDefault
                                            If biasToClose IsNot Nothing Then
                                                biasToClose.canBeEdited = True
                                            End If
                                        End If

                                    Else

                                        ' Rows without a TrtID are updated but never returned.
                                        trtItem.PayMol = 0

                                        trtItem.PatSpcl = Math.Round(toPayMo * trtItem.TrtSpcl.Value / (trtItem.TrtSpcl.Value + 100), 2)

                                        trtItem.TrtCost = toPayMo - trtItem.PrinmoPat

                                    End If

                                Next

                            End If

                            ' The list holds only rows from the full and partial branches, in
                            ' ascending ToPay order.
                            Return returnList

                        End Function)

    End Function

    ''' <summary>
    ''' Builds one transaction row from a bias, copying its amounts and choosing the PayType and the
    ''' ToPay to be distributed.
    ''' </summary>
    Public Function Load_TRT(ByVal bias As DDB.Bias,
                             ByVal thisTreatPayment As DDB.TreatPayment) As DDB.TrtTransaction

        Dim foreignMo As Decimal = bias.ForeignMo

        Dim fomo As Decimal = bias.Fomo

        Dim osFromInsuranceMo As Decimal = bias.OsFull_InsuranceMo

        Dim osFromPatFs As Decimal = bias.OsFromPatFs

        Dim osFromPat As Decimal = bias.Refund

        Dim treatCode As Decimal = bias.TrtID

        Dim percent As Decimal = bias.InsurancePercentage

        Dim debtCode As Decimal = bias.DebtId

        'Let's create a new TRT item
        Dim paymentPart As DDB.TrtTransaction = Me.CreateDefaulTRT(bias, thisTreatPayment)

        With paymentPart

            ' Arinum receives the bias TrtID.
            .Arinum = treatCode

            .PatMo = bias.ForeignMo

            .osFromPat = osFromInsuranceMo

        End With

        ' Rows with a Fomo of 0, or a Fomo equal to the insurance amount, get the bias Refund as
        ' ToPay; any other row gets ToPay 0.
        If fomo = 0 Or fomo = osFromInsuranceMo Then

            If fomo = 0 Then
                ' Clearing canBeEdited here decides the PayType below. For example, Fomo 0 with
                ' insurance 300 gives PayType 3.
                bias.canBeEdited = False
            End If

            If osFromInsuranceMo > 0 Then
                If Not (bias.canBeEdited) Then
                    paymentPart.PayType = 3
                Else
                    paymentPart.PayType = 1
                End If
            Else
                paymentPart.PayType = 1
            End If

            paymentPart.PatMo = foreignMo

            paymentPart.ToPay = osFromPat

            paymentPart.DebtID = debtCode

            ' PatSpcl holds the bias InsurancePercentage, rounded to 2 places.
            paymentPart.PatSpcl = Math.Round(percent, 2)

            ' For example, foreignMo 500, insurance 300 and refund 50 give a TrtCost of 150.
            paymentPart.TrtCost = foreignMo - osFromInsuranceMo - osFromPat

            'Update also the trt item's money, (pat's part of payment)
            paymentPart.AmountFromPat = paymentPart.XrinmoPat - paymentPart.PrinmoPat

        Else

            paymentPart.PatMo = foreignMo

            ' If this row is later passed to DistributePayment while cash is not negative, it
            ' takes the full-payment branch with PayMol 0 and is still returned.
            paymentPart.ToPay = 0

            paymentPart.DebtID = debtCode

            ' Same percentage extraction as in DistributePayment, applied to OsFromPatFs.
            paymentPart.PatSpcl = Math.Round(osFromPatFs * paymentPart.TrtSpcl.Value / (paymentPart.TrtSpcl.Value + 100), 2)

            ' TrtCost and AmountFromPat are based on OsFromPatFs rather than ForeignMo.
            paymentPart.TrtCost = osFromPatFs - paymentPart.PrinmoPat

            paymentPart.AmountFromPat = osFromPatFs

        End If

        Return paymentPart

    End Function

    ''' <summary>
    ''' Returns a transaction row for the insurance part of a bias, or Nothing when the conditions
    ''' below are not met.
    ''' </summary>
    Public Function Load_INSURANCE_TRT(ByVal bias As DDB.Bias,
                                       ByVal pat As DDB.Patiants,
                                       ByVal thisTreatPayment As DDB.TreatPayment) As DDB.TrtTransaction

        Dim patCurrentInsuranceDept As Integer? = pat.CurrDebtId

        Dim deptId As Integer = bias.InsuranceID

        If Not IsNothing(patCurrentInsuranceDept) Then
            Dim deptCode As Integer = patCurrentInsuranceDept.GetValueOrDefault() + deptId
        End If

        ' OsFull_InsuranceMo must have a value; reading .Value on an empty nullable throws.
        If bias.OsFull_InsuranceMo.Value > 0 Then

            ' A row is built only for biases that are not editable.
            If Not (bias.canBeEdited) Then

                Dim paymentPart As DDB.TrtTransaction = Me.CreateDefaulTRT(bias, thisTreatPayment)

                With paymentPart

                    .ToPay = bias.Refund

                    If bias.Fomo.Value = 0 Then
                        bias.canBeEdited = False
                    End If

                    If bias.canBeEdited Then
                        .PayType = 1
                    Else
                        .PayType = 3
                    End If

                    ' Overrides the DebtID copied in CreateDefaulTRT.
                    .DebtID = 0

                    If bias.ForeignMo.Value > 0 Then

                        .osFromPat = bias.OsFull_InsuranceMo

                        .ToPay = bias.OsFull_InsuranceMo

                        .PatSpcl = 0

                        .DebtID = 0

                        .Amount_per = bias.ForeignMo

                        ' MatCost must have a value here.
                        .TrtCost = .PayMo - .MatCost.Value

                        .PatMo = bias.ForeignMo

                        'Update also the trt item's money, (pat's part of payment)
                        .AmountFromPat = Math.Round(.XrinmoPat.Value - .PrinmoPat.Value, 2)

                    End If

                End With

                ' If Fomo or XrinmoPat is Nothing, the nullable comparison is not True, so the
                ' method returns Nothing.
                If bias.Fomo <= paymentPart.XrinmoPat Then

                    Return paymentPart

                End If

            End If

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Sets the fields shared by every row built from a bias. DebtId must have a value.
    ''' </summary>
    Private Function CreateDefaulTRT(ByVal thisBias As DDB.Bias,
                                     ByVal thisTreatPayment As DDB.TreatPayment) As DDB.TrtTransaction

        Dim returnTrtItem As DDB.TrtTransaction = New DDB.TrtTransaction()

        With returnTrtItem
            .DebtID = thisBias.DebtId.Value

            .TBiasId = thisBias.ID

            ' The row date comes from the payment, not from the bias.
            .Tdate = thisTreatPayment.Fdate

            .wNo = thisBias.wNo

            ' New rows always start unpaid.
            .isPaid = False
        End With

        Return returnTrtItem

    End Function

End Class
