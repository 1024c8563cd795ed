' The obfuscator's call proxies (A.XXX.S) that rere.vb and CustomLocalizationManager.vb still call.
' DVI reads the hidden-string table by number. UEV and XNI are the inputs of rere's edition check
' (If A.XNI.S(A.UEV.S()) <> 214): UEV gives the current version type, XNI turns it into its number.
' Both the check and the lookups are kept as they were, so these three stay.
Namespace A
    Friend NotInheritable Class DVI : Friend Shared ReadOnly S As Func(Of Integer, String) = AddressOf DDB.StringTable.Lookup : End Class
    Friend NotInheritable Class UEV : Friend Shared ReadOnly S As Func(Of Object) = Function() DDB.Generals.CurrentVersionType : End Class
    Friend NotInheritable Class XNI : Friend Shared ReadOnly S As Func(Of Object, Integer) = Function(v) CInt(v) : End Class
End Namespace
