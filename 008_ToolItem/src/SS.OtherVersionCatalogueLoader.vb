' Builds, on a background worker, the treatment-type and infection-type lists a clinic screen
' needs, reading from the dbs data context. The clinic number in ITU_UserInfo sets the
' IsSpecialClinic flag and picks the infection types, either through a main ICD row and a
' range-coded dictionary row or through an iPro_ID match. The full-screen setting picks the
' treatment types. Both lists go back together in e.Result, and a missing dbs cancels the work.
Imports System.Windows.Controls
Imports DDB
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Charting
Imports Telerik.Windows.Controls.ConversationalUI
Imports Telerik.Windows.Controls.Diagrams
Imports Telerik.Windows.Controls.ImageEditor
Imports Telerik.Windows.Controls.ScheduleView
Imports Telerik.Windows.Controls.TileView
Imports Telerik.Windows.Controls.TimeBar
Imports Telerik.Windows.Data
Imports Telerik.Windows.Documents.FormatProviders
Imports Telerik.Windows.Documents.Model
Imports Telerik.Windows.Media.Imaging
Imports Telerik.Windows.RichTextBoxCommands
Imports ToolGlobal
Imports ToolLocal
Imports ToolUser2

Partial Public Class SS
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Runs as a DoWork handler, so the built list leaves only through e.Result. When ITU_UserInfo
    ''' is Nothing, neither e.Result nor e.Cancel is set, so the result stays Nothing.
    ''' </summary>
    Private Sub DiaLoaderWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Try
            If dbs IsNot Nothing Then

                If ITU_UserInfo IsNot Nothing Then

                    Dim new_INF_Types As New List(Of Object)
                    Dim _TreatTypes As Object = New Object
                    Dim _INF_Types As Object = New Object
                    ' Both slots start as EmptyList, so a clinic with no matching main ICD row or
                    ' range row still returns EmptyList in that slot rather than Nothing.
                    _TreatTypes = EmptyList
                    _INF_Types = EmptyList
                    Dim _AssignTo As Integer = 0
                    Dim _ClinicNo As Integer = CInt(ITU_UserInfo.ClinicType)
                    If _ClinicNo <= 2 Then
                        ITU_UserInfo.IsSpecialClinic = True
                    Else
                        ITU_UserInfo.IsSpecialClinic = False
                    End If
                    Dim _MainICDRow As DDB.MainICD = dbs.MainICDs.Where(Function(x) x.IcdType = _ClinicNo).FirstOrDefault
                    Dim _MainType As Integer = 0
                    If _MainICDRow IsNot Nothing Then
                        _MainType = _MainICDRow.MainICDId
                    End If
                    ' The range lookup needs both a clinic number of 2 or less and a main ICD row
                    ' with a positive Id. Otherwise infection types come from the iPro_ID match
                    ' instead.
                    If _ClinicNo <= 2 And _MainType > 0 Then
                        Select Case Clinic_Type
                            Case DDB.ClinicTypes.Pedo
                                Dim _MainICD = dbs.ICD_Dictionary1.Where(Function(x) x.MainICDId = _MainType)
                                If Not IsNothing(_MainICD) Then
                                    ' Pedo, Endo and Perio each use their own range code to find
                                    ' the dictionary row whose AssignTo value selects the
                                    ' infection types. Pedo also keeps only rows whose
                                    ' Chapter_Codes_Range is the text "False".
                                    Dim _Spchapter_codes_range = _MainICD.Where(Function(x) x.Sys_Codes_Range = "RANGE_1").FirstOrDefault
                                    If Not IsNothing(_Spchapter_codes_range) Then
                                        _AssignTo = _Spchapter_codes_range.AssignTo
                                        _INF_Types = dbs.InfectionTypes1.Where(Function(x) x.Chapter_Codes_Range = "False" And x.ICD_Dictionary1Id = _AssignTo).ToList
                                    End If
                                End If
                            Case DDB.ClinicTypes.Endo
                                Dim _MainICD = dbs.ICD_Dictionary1.Where(Function(x) x.MainICDId = _MainType)
                                If Not IsNothing(_MainICD) Then
                                    Dim _Spchapter_codes_range = _MainICD.Where(Function(x) x.Sys_Codes_Range = "RANGE_2").FirstOrDefault
                                    If Not IsNothing(_Spchapter_codes_range) Then
                                        _AssignTo = _Spchapter_codes_range.AssignTo
                                        _INF_Types = dbs.InfectionTypes1.Where(Function(x) x.ICD_Dictionary1Id = _AssignTo).ToList
                                    End If
                                End If
                            Case DDB.ClinicTypes.Perio
                                Dim _MainICD = dbs.ICD_Dictionary1.Where(Function(x) x.MainICDId = _MainType)
                                If Not IsNothing(_MainICD) Then
                                    Dim _Spchapter_codes_range = _MainICD.Where(Function(x) x.Sys_Codes_Range = "RANGE_3").FirstOrDefault
                                    If Not IsNothing(_Spchapter_codes_range) Then
                                        _AssignTo = _Spchapter_codes_range.AssignTo
                                        _INF_Types = dbs.InfectionTypes1.Where(Function(x) x.ICD_Dictionary1Id = _AssignTo).ToList
                                    End If
                                End If
                            Case Else
                                ' Reached for other clinic types. For clinic number 2 this keeps
                                ' Ids 22 and above. For any other number it keeps Ids 21 to 44.
                                If _ClinicNo = 2 Then
                                    _INF_Types = dbs.InfectionTypes1.Where(Function(x) x.Chapter_Codes_Range <> "False" And x.ICD_Dictionary1Id > 21).ToList
                                Else
                                    _INF_Types = dbs.InfectionTypes1.Where(Function(x) x.Chapter_Codes_Range <> "False" And x.ICD_Dictionary1Id >= 21 And x.ICD_Dictionary1Id < 45).ToList
                                End If
                        End Select
                    Else

                        ' Keeps Ids up to and including 45 whose iPro_ID contains ClinicType.
                        ' Unlike the range above, Id 45 is kept here.
                        _INF_Types = (From x In dbs.InfectionTypes1 Where x.iPro_ID.Contains(ClinicType) And x.ICD_Dictionary1Id <= 45 Select x).ToList

                    End If

                    ' Full-screen mode takes every CDT_A treatment type, with no clinic filter.
                    ' Otherwise it takes CDT_B or unset rows whose iPro_ID contains ClinicType.
                    If ITU_UserInfo.IsFullScreen Then
                        _TreatTypes = dbs.TreatTypes1.Where(Function(x) x.CDTClinic = "CDT_A").ToList
                    Else
                        _TreatTypes = dbs.TreatTypes1.Where(Function(x) (x.CDTClinic = "CDT_B" OrElse x.CDTClinic Is Nothing) And x.iPro_ID.Contains(ClinicType)).ToList
                    End If

                    ' Position matters: index 0 holds the treatment types and index 1 holds the
                    ' infection types.
                    new_INF_Types.Add(_TreatTypes)
                    new_INF_Types.Add(_INF_Types)
                    e.Result = new_INF_Types
                End If

            Else
                e.Cancel = True
            End If

        Catch ex As Exception
            ' Errors are reported through L1ShowException with code 1545 and the handler name, and
            ' are not rethrown.
            L1ShowException(1545, "DiaLoaderWorker_DoWork: " & ex.Message, "")

        End Try
    End Sub


End Class
