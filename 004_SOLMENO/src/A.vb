' The obfuscator's call proxies that rere.vb and CustomLocalizationManager.vb call (A.XXX.S):
' each stands for the one framework or project call its use shows. DVI reads the hidden-string table.
Namespace A
    Friend NotInheritable Class DVI : Friend Shared ReadOnly S As Func(Of Integer, String) = AddressOf DDB.StringTable.Lookup : End Class
    Friend NotInheritable Class MXV : Friend Shared ReadOnly S As Func(Of String, String) = AddressOf SLanguage : End Class
    Friend NotInheritable Class UEV : Friend Shared ReadOnly S As Func(Of Object) = Function() DDB.Generals.CurrentVersionType : End Class
    Friend NotInheritable Class XNI : Friend Shared ReadOnly S As Func(Of Object, Integer) = Function(v) CInt(v) : End Class
    Friend NotInheritable Class WTI : Friend Shared ReadOnly S As Func(Of DDB.ClinicTypes) = Function() DDB.Generals.CurrentUserClinicType : End Class
    Friend NotInheritable Class KCI : Friend Shared ReadOnly S As Action(Of Integer, String, String) = (Sub(n, m, f) DDB.Generals.SaveToLog(n, m, f)) : End Class
    Friend NotInheritable Class YCV : Friend Shared ReadOnly S As Func(Of String, String, String, Boolean) = AddressOf DDB.Generals.SaveKeyDataBytes : End Class
    Friend NotInheritable Class XMI : Friend Shared ReadOnly S As Func(Of Object, String) = Function(v) CStr(v) : End Class
    ' strings and values
    Friend NotInheritable Class OTI : Friend Shared ReadOnly S As Func(Of String, Boolean) = AddressOf String.IsNullOrEmpty : End Class
    Friend NotInheritable Class ANI : Friend Shared ReadOnly S As Func(Of String, Boolean) = AddressOf String.IsNullOrEmpty : End Class
    Friend NotInheritable Class TDI : Friend Shared ReadOnly S As Action(Of Integer) = AddressOf Threading.Thread.Sleep : End Class
    Friend NotInheritable Class ZNI : Friend Shared ReadOnly S As Func(Of Object, Object, String) = Function(x, y) String.Concat(x, y) : End Class
    Friend NotInheritable Class QJI : Friend Shared ReadOnly S As Func(Of Object, Object, String) = Function(x, y) String.Concat(x, y) : End Class
    Friend NotInheritable Class VRV : Friend Shared ReadOnly S As Func(Of Object, Object, Object, String) = Function(x, y, z) String.Concat(x, y, z) : End Class
    Friend NotInheritable Class DHV : Friend Shared ReadOnly S As Func(Of Object, Object, Object, Object, String) = Function(w, x, y, z) String.Concat(w, x, y, z) : End Class
    Friend NotInheritable Class XRV : Friend Shared ReadOnly S As Func(Of String, Object, Object, String) = Function(f, x, y) String.Format(f, x, y) : End Class
    Friend NotInheritable Class LCV : Friend Shared ReadOnly S As Func(Of String, Object, Object, Object, String) = Function(f, x, y, z) String.Format(f, x, y, z) : End Class
    Friend NotInheritable Class CHI : Friend Shared ReadOnly S As Func(Of String, String, Boolean, Integer) = AddressOf Microsoft.VisualBasic.CompilerServices.Operators.CompareString : End Class
    Friend NotInheritable Class MHV : Friend Shared ReadOnly S As Func(Of String, String, Boolean) = Function(x, y) x.EndsWith(y) : End Class
    Friend NotInheritable Class DIV : Friend Shared ReadOnly S As Func(Of String, String) = Function(x) x.ToLower() : End Class
    Friend NotInheritable Class YJI : Friend Shared ReadOnly S As Func(Of Exception, String) = Function(e) e.Message : End Class
    Friend NotInheritable Class OCV : Friend Shared ReadOnly S As Func(Of Exception, Exception) = Function(e) e.InnerException : End Class
    Friend NotInheritable Class RYV : Friend Shared ReadOnly S As Func(Of Exception, String, String) = Function(e, x) e.ToString() & x : End Class
    Friend NotInheritable Class IHV : Friend Shared ReadOnly S As Func(Of Object, String) = Function(v) CStr(v) : End Class
    Friend NotInheritable Class TWV : Friend Shared ReadOnly S As Func(Of Object, String) = Function(v) CStr(v) : End Class
    Friend NotInheritable Class AHI : Friend Shared ReadOnly S As Func(Of Object, String) = Function(v) CStr(v) : End Class
    Friend NotInheritable Class HWV : Friend Shared ReadOnly S As Func(Of Object, Boolean) = Function(v) CBool(v) : End Class
    Friend NotInheritable Class ZHI : Friend Shared ReadOnly S As Func(Of Boolean?, Boolean) = Function(v) v.GetValueOrDefault() : End Class
    Friend NotInheritable Class CVI : Friend Shared ReadOnly S As Func(Of Object, Object) = AddressOf Runtime.CompilerServices.RuntimeHelpers.GetObjectValue : End Class
    Friend NotInheritable Class UYV : Friend Shared ReadOnly S As Func(Of Object, String) = Function(v) v.ToString() : End Class
    Friend NotInheritable Class BJV : Friend Shared ReadOnly S As Func(Of Object, Date) = Function(v) CDate(v) : End Class
    Friend NotInheritable Class CTI : Friend Shared ReadOnly S As Func(Of Object, Object, Object) = AddressOf Microsoft.VisualBasic.CompilerServices.Operators.ConcatenateObject : End Class
    Friend NotInheritable Class EHI : Friend Shared ReadOnly S As Func(Of Object, Object, Boolean, Boolean) = AddressOf Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectEqual : End Class
    Friend NotInheritable Class OTH : Friend Shared ReadOnly asj As Object = Nothing : End Class
    ' dates
    Friend NotInheritable Class MCV : Friend Shared ReadOnly S As Func(Of Date, String, String) = Function(d, f) d.ToString(f) : End Class
    Friend NotInheritable Class HYV : Friend Shared ReadOnly S As Func(Of Date, Double, Date) = Function(d, n) d.AddDays(n) : End Class
    Friend NotInheritable Class TNI : Friend Shared ReadOnly S As Func(Of Date, Date, Integer) = AddressOf Date.Compare : End Class
    Friend NotInheritable Class LYV
        Friend Shared Function S() As Date
            Return Date.Now
        End Function
    End Class
    Friend NotInheritable Class BMI
        Friend Shared Function S() As Date
            Return Date.Now
        End Function
    End Class
    ' files and folders (FEV/DXI stand for My.Computer.FileSystem)
    Friend NotInheritable Class DXI : Friend Shared ReadOnly S As Object = Nothing : End Class
    Friend NotInheritable Class FEV : Friend Shared ReadOnly S As Func(Of Object, Object) = Function(c) c : End Class
    Friend NotInheritable Class CEV : Friend Shared ReadOnly S As Func(Of String, Boolean) = AddressOf IO.Directory.Exists : End Class
    Friend NotInheritable Class WEV : Friend Shared ReadOnly S As Func(Of String, IO.DirectoryInfo) = AddressOf IO.Directory.CreateDirectory : End Class
    Friend NotInheritable Class FTI : Friend Shared ReadOnly S As Func(Of String, Boolean) = AddressOf IO.File.Exists : End Class
    Friend NotInheritable Class FWV : Friend Shared ReadOnly S As Func(Of String, String()) = AddressOf IO.Directory.GetFiles : End Class
    Friend NotInheritable Class JWV : Friend Shared ReadOnly S As Func(Of Object, String, String()) = Function(fs, d) IO.Directory.GetFiles(d) : End Class
    Friend NotInheritable Class SWV : Friend Shared ReadOnly S As Func(Of String, String) = AddressOf IO.Path.GetFileName : End Class
    Friend NotInheritable Class IWV : Friend Shared ReadOnly S As Func(Of String, String) = AddressOf IO.Path.GetFileName : End Class
    Friend NotInheritable Class ZWV : Friend Shared ReadOnly S As Action(Of String, String) = AddressOf IO.File.Copy : End Class
    Friend NotInheritable Class KWV : Friend Shared ReadOnly S As Action(Of String, String, Boolean) = AddressOf IO.File.Copy : End Class
    Friend NotInheritable Class ZEV : Friend Shared ReadOnly S As Action(Of Object, String, String, Boolean) = (Sub(fs, x, y, o) IO.File.Copy(x, y, o)) : End Class
    Friend NotInheritable Class EWV : Friend Shared ReadOnly S As Action(Of String) = AddressOf IO.File.Delete : End Class
    Friend NotInheritable Class MJV : Friend Shared ReadOnly S As Func(Of Object, String, String) = Function(fs, f) IO.File.ReadAllText(f) : End Class
    Friend NotInheritable Class SJV : Friend Shared ReadOnly S As Func(Of Object, String, Boolean, IO.StreamWriter) = Function(fs, f, o) New IO.StreamWriter(f, o) : End Class
    Friend NotInheritable Class FCV : Friend Shared ReadOnly S As Action(Of IO.StreamWriter, String) = (Sub(w, t) w.WriteLine(t)) : End Class
    Friend NotInheritable Class GTV : Friend Shared ReadOnly S As Action(Of IO.StreamWriter) = (Sub(w) w.Close()) : End Class
    Friend NotInheritable Class CCV : Friend Shared ReadOnly S As Func(Of String, IO.DirectoryInfo) = Function(d) New IO.DirectoryInfo(d) : End Class
    Friend NotInheritable Class WCV : Friend Shared ReadOnly S As Func(Of IO.DirectoryInfo, String, IO.FileInfo()) = Function(d, p) d.GetFiles(p) : End Class
    Friend NotInheritable Class JCV : Friend Shared ReadOnly S As Func(Of List(Of IO.FileInfo)) = Function() New List(Of IO.FileInfo) : End Class
    Friend NotInheritable Class ECV : Friend Shared ReadOnly S As Action(Of List(Of IO.FileInfo), IO.FileInfo()) = (Sub(l, f) l.AddRange(f)) : End Class
    Friend NotInheritable Class DCV : Friend Shared ReadOnly S As Func(Of IO.FileInfo, String) = Function(f) f.FullName : End Class
    Friend NotInheritable Class IXV : Friend Shared ReadOnly S As Func(Of ArrayList, Object, Integer) = Function(l, v) l.Add(v) : End Class
    Friend NotInheritable Class BXV
        Friend Shared Function S() As ArrayList
            Return New ArrayList
        End Function
    End Class
    ' rere's own members
    Friend NotInheritable Class KEV : Friend Shared ReadOnly S As Func(Of SOLMENO.rere, String, Boolean) = Function(r, d) r.BackupInvoices(d) : End Class
    Friend NotInheritable Class ICV : Friend Shared ReadOnly S As Func(Of SOLMENO.rere, String, Boolean) = Function(r, d) r.RestoreInvoices(d) : End Class
    Friend NotInheritable Class UWV : Friend Shared ReadOnly S As Func(Of SOLMENO.rere, String, String, String) = Function(r, d, x) r.CreateBackup(d, x) : End Class
    Friend NotInheritable Class JEV : Friend Shared ReadOnly S As Func(Of String, String, Boolean) = AddressOf SOLMENO.rere.BackupToFileName : End Class
    Friend NotInheritable Class SCV : Friend Shared ReadOnly S As Func(Of SOLMENO.rere, String) = Function(r) r.ChooseFolder() : End Class
    Friend NotInheritable Class RCV : Friend Shared ReadOnly S As Func(Of SOLMENO.rere, String, Boolean) = Function(r, f) r.RestorBackupFile(f) : End Class
    Friend NotInheritable Class UCV : Friend Shared ReadOnly S As Action(Of SOLMENO.rere, String, String) = (Sub(r, d, t) r.CreateInsertRows(d, t)) : End Class
    Friend NotInheritable Class XJV : Friend Shared ReadOnly S As Func(Of SOLMENO.rere, SqlClient.SqlDataReader, Integer, Object) = Function(r, d, i) r.getColumnValue(d, i) : End Class
    Friend NotInheritable Class ACV : Friend Shared ReadOnly S As Func(Of DDB.SDB_utl, String, String, Boolean) = Function(u, d, f) u.RestoreDatabase(d, f) : End Class
    Friend NotInheritable Class VCV : Friend Shared ReadOnly S As Func(Of DDB.SDB_utl, String, String, String, Boolean) = Function(u, d, f, p) u.SDBRestore(d, f, p) : End Class
    ' SQL Server
    Friend NotInheritable Class OWV
        Friend Shared Function S() As DDB.CNT
            Return New DDB.CNT
        End Function
    End Class
    Friend NotInheritable Class XWV : Friend Shared ReadOnly S As Func(Of DDB.CNT, String, String) = Function(c, d) c.GetConStr(d) : End Class
    Friend NotInheritable Class AWV : Friend Shared ReadOnly S As Func(Of String, SqlClient.SqlConnection) = Function(c) New SqlClient.SqlConnection(c) : End Class
    Friend NotInheritable Class YWV : Friend Shared ReadOnly S As Action(Of SqlClient.SqlConnection) = (Sub(c) c.Open()) : End Class
    Friend NotInheritable Class QBI : Friend Shared ReadOnly S As Action(Of SqlClient.SqlConnection) = (Sub(c) c.Close()) : End Class
    Friend NotInheritable Class QWV : Friend Shared ReadOnly S As Func(Of String, SqlClient.SqlConnection, SqlClient.SqlCommand) = Function(q, c) New SqlClient.SqlCommand(q, c) : End Class
    Friend NotInheritable Class RWV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlCommand, Integer) = Function(c) c.ExecuteNonQuery() : End Class
    Friend NotInheritable Class NJV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlCommand, SqlClient.SqlDataReader) = Function(c) c.ExecuteReader() : End Class
    Friend NotInheritable Class TJV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlDataReader, Boolean) = Function(r) r.HasRows : End Class
    Friend NotInheritable Class YJV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlDataReader, Boolean) = Function(r) r.Read() : End Class
    Friend NotInheritable Class AJV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlDataReader, Integer) = Function(r) r.FieldCount : End Class
    Friend NotInheritable Class HJV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlDataReader, Integer, String) = Function(r, i) r.GetName(i) : End Class
    Friend NotInheritable Class VJV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlDataReader, String, Object) = Function(r, n) r(n) : End Class
    Friend NotInheritable Class LJV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlDataReader, Integer, Object) = Function(r, i) r.GetValue(i) : End Class
    Friend NotInheritable Class IJV : Friend Shared ReadOnly S As Func(Of SqlClient.SqlDataReader, Integer, Type) = Function(r, i) r.GetFieldType(i) : End Class
    Friend NotInheritable Class OJV : Friend Shared ReadOnly S As Func(Of Type, String) = Function(t) t.Name : End Class
    ' the printer-settings tables that BakupDotMatrixPrinter saves
    Friend NotInheritable Class ZCV : Friend Shared ReadOnly S As Func(Of DDB.DDB1Entities, IEnumerable(Of Object)) = Function(d) d.InvoiceDesigns : End Class
    Friend NotInheritable Class RJV : Friend Shared ReadOnly S As Func(Of DDB.DDB1Entities, IEnumerable(Of Object)) = Function(d) d.InvoiceElements : End Class
    ' dialogs
    Friend NotInheritable Class PWV
        Friend Shared Function S() As Microsoft.Win32.SaveFileDialog
            Return New Microsoft.Win32.SaveFileDialog
        End Function
    End Class
    Friend NotInheritable Class QCV
        Friend Shared Function S() As Microsoft.Win32.OpenFileDialog
            Return New Microsoft.Win32.OpenFileDialog
        End Function
    End Class
    Friend NotInheritable Class GWV : Friend Shared ReadOnly S As Action(Of Microsoft.Win32.FileDialog, String) = (Sub(d, f) d.Filter = f) : End Class
    Friend NotInheritable Class DWV : Friend Shared ReadOnly S As Action(Of Microsoft.Win32.FileDialog, String) = (Sub(d, f) d.InitialDirectory = f) : End Class
    Friend NotInheritable Class MWV : Friend Shared ReadOnly S As Action(Of Microsoft.Win32.FileDialog, String) = (Sub(d, f) d.FileName = f) : End Class
    Friend NotInheritable Class NWV : Friend Shared ReadOnly S As Func(Of Microsoft.Win32.FileDialog, String) = Function(d) d.FileName : End Class
    Friend NotInheritable Class BWV : Friend Shared ReadOnly S As Func(Of Microsoft.Win32.FileDialog, Boolean) = Function(d) d.FileName <> "" : End Class
    Friend NotInheritable Class LWV : Friend Shared ReadOnly S As Func(Of Microsoft.Win32.CommonDialog, Boolean?) = Function(d) d.ShowDialog() : End Class
    Friend NotInheritable Class BCV : Friend Shared ReadOnly S As Action(Of Forms.FolderBrowserDialog, Boolean) = (Sub(d, b) d.ShowNewFolderButton = b) : End Class
    Friend NotInheritable Class NCV : Friend Shared ReadOnly S As Action(Of Forms.FolderBrowserDialog, String) = (Sub(d, t) d.Description = t) : End Class
    Friend NotInheritable Class TCV : Friend Shared ReadOnly S As Func(Of Forms.FolderBrowserDialog, Forms.DialogResult) = Function(d) d.ShowDialog() : End Class
    Friend NotInheritable Class HCV : Friend Shared ReadOnly S As Func(Of Forms.FolderBrowserDialog, String) = Function(d) d.SelectedPath : End Class
    Friend NotInheritable Class EEV : Friend Shared ReadOnly S As Func(Of String, MessageBoxResult) = AddressOf MessageBox.Show : End Class
    Friend NotInheritable Class LXV : Friend Shared ReadOnly S As Action(Of String) = (Sub(t) MessageBox.Show(t)) : End Class
    Friend NotInheritable Class VWV : Friend Shared ReadOnly S As Func(Of String, String, MessageBoxButton, MessageBoxImage, MessageBoxResult) = AddressOf MessageBox.Show : End Class
    Friend NotInheritable Class XCV : Friend Shared ReadOnly S As Func(Of String, String, MessageBoxButton, MessageBoxImage, MessageBoxResult, MessageBoxOptions, MessageBoxResult) = AddressOf MessageBox.Show : End Class
    Friend NotInheritable Class QJV : Friend Shared ReadOnly S As Func(Of Object, MsgBoxStyle, Object, MsgBoxResult) = AddressOf Interaction.MsgBox : End Class
End Namespace
