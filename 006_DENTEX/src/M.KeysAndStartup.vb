' Handles keyboard shortcuts for the main ribbon window and runs its one-time startup after the
' first render. W_KeyDown goes through a fixed chain of key tests and runs at most one command,
' mostly ending with Exit Sub. W_ContentRendered builds the interface and ribbon tabs and opens
' either the shortcut wizard or the first step. If startup fails, it logs the error, sets exit
' code 253 and forces a shutdown. In both cases it then closes the session and the application
' when ShutDownRequested is True.
Imports DDB
Imports System.Windows
Imports System.Windows.Input
Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow


    ''' <summary>
    ''' Keyboard.IsKeyDown reads the live keyboard state, so a key that is still held can match even
    ''' when e.Key is some other key; the tests that also check e.Key need that letter to be the key
    ''' that raised this event. Tests run top to bottom and most end with Exit Sub, so the first
    ''' match wins.
    ''' </summary>
    Private Async Sub W_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        If Keyboard.IsKeyDown(System.Windows.Input.Key.F3) Then
            ' While GetActivationIsBusy is True, key repeats return here, so no further
            ' CheckActivation call is started from this handler.
            If GetActivationIsBusy Then Return
            ' Awaiting keeps the UI thread free during the check; because this is an Async Sub, an
            ' exception from the check reaches no caller.
            If Await CheckActivation(CurrentActivID, True) Then
            End If
        Else
            If Keyboard.IsKeyDown(System.Windows.Input.Key.F4) Then
                Dim wizardOn = ModuleWizardActivated
                ' F4 opens the expand wizard from ExpandWizardSource.
                ShowExpandWizard(ExpandWizardSource)
            ElseIf Keyboard.IsKeyDown(System.Windows.Input.Key.F5) Then
            ElseIf System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.F10) Then
            Else
                ' Only the left Ctrl and left Shift keys are tested, so the right-hand modifiers
                ' never trigger Ctrl+Shift+E.
                If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Then
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftShift) Then
                        If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.E) Then
                            Me.ExitCommand()
                            Exit Sub
                        End If
                    End If
                End If

                ' While F11 is held, the window size state is toggled and none of the letter
                ' shortcuts below run.
                If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.F11) Then
                    ChangeWindowSizeState(Me)
                Else
                    ' Ctrl+Shift+P calls InfoPatientCommand(1036) first and EditPatientCommand
                    ' second.
                    If e.Key = System.Windows.Input.Key.P Then
                        If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Then
                            If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftShift) Then
                                InfoPatientCommand(1036)
                                EditPatientCommand(Me)
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Ctrl+Shift+C exits here, so the plain C test further down runs only when
                    ' this combination does not match.
                    If e.Key = System.Windows.Input.Key.C Then
                        If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Then
                            If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftShift) Then
                                ConsultCommand(CurrentActivID)
                                Exit Sub
                            End If
                        End If
                    End If
                    If e.Key = System.Windows.Input.Key.V Then
                        If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Then
                            If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftShift) Then
                                ' The licence text is the application version, a marker and, only
                                ' when LastVersionInWeb is not null, that version; otherwise an
                                ' empty string is appended.
                                ShowLicence(Tcl(My.Application.Info.Version) & "[8536]" & If(IsNull(LastVersionInWeb), "", Tcl(LastVersionInWeb)))
                                Exit Sub
                            End If
                        End If
                    End If
                    ' From here on, single letters work without modifiers, and each one requires
                    ' ParentProgram to report both CanExecute and IsVisible.
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.O) Then
                        If My.Application.ParentProgram.CanExecute Then
                            If My.Application.ParentProgram.IsVisible Then
                                Exit Sub
                            End If


                        End If
                    End If
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.Z) Then
                        If My.Application.ParentProgram.CanExecute Then
                            If My.Application.ParentProgram.IsVisible Then
                                Exit Sub
                            End If


                        End If
                    End If
                    ' Ctrl+Shift+W and Ctrl+Shift+H both pass MedecinConsult with NoItemKey; W
                    ' goes to WizardItemCommand and H to NewActivityCommand.
                    If e.Key = System.Windows.Input.Key.W Then
                        If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Then
                            If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftShift) Then
                                WizardItemCommand(wizzardnames.MedecinConsult, NoItemKey)
                                Exit Sub
                            End If

                        End If
                    End If
                    If e.Key = System.Windows.Input.Key.H Then
                        If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Then
                            If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftShift) Then
                                NewActivityCommand(wizzardnames.MedecinConsult, NoItemKey)

                                Exit Sub
                            End If

                        End If
                    End If
                    ' The letter commands from here on act on LocalActivID, while the F3 and
                    ' Ctrl+Shift+C commands use CurrentActivID.
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.T) Then
                        If My.Application.ParentProgram.CanExecute Then
                            If My.Application.ParentProgram.IsVisible Then
                                TraceWorker(LocalActivID)
                                Exit Sub
                            End If
                        End If

                    End If
                    ' Ctrl+Alt+L uses only left-hand modifiers and, unlike the plain letters, is
                    ' not gated by ParentProgram.
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Then
                        If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftAlt) Then
                            If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.L) Then
                                Dim AAs = DebugWorker(LocalActivID)
                                Exit Sub
                            End If

                        End If
                    End If
                    ' G runs RestoreWorker and then writes a debug entry that names the path
                    ' Debug\doublons.xml.
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.G) Then
                        If My.Application.ParentProgram.CanExecute Then
                            If My.Application.ParentProgram.IsVisible Then
                                Dim AAs = RestoreWorker(LocalActivID)
                                DebugaerLt(429, "Debug" & "\" & "doublons.xml", "")
                                Exit Sub
                            End If


                        End If
                    End If
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.M) Then
                        If My.Application.ParentProgram.CanExecute Then
                            If My.Application.ParentProgram.IsVisible Then
                                Dim AAs = DebugWorker2(LocalActivID)
                                Exit Sub
                            End If


                        End If
                    End If
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.C) Then
                        If My.Application.ParentProgram.CanExecute Then
                            If My.Application.ParentProgram.IsVisible Then
                                Dim ZZs = pCodeAPI(LocalActivID)

                                Exit Sub
                            End If
                        End If
                    End If
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.S) Then
                        If My.Application.ParentProgram.CanExecute Then
                            If My.Application.ParentProgram.IsVisible Then
                                Dim ZZs = SyncAPI(LocalActivID)
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Space is the last test, so it needs no Exit Sub; it starts a new step from
                    ' WizStep(Me).
                    If System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.Space) Then
                        If My.Application.ParentProgram.CanExecute Then
                            If My.Application.ParentProgram.IsVisible Then
                                NewStepCommand(WizStep(Me))
                            End If
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ContentRendered can be raised more than once; once StartupDone is True, the handler does
    ''' nothing.
    ''' </summary>
    Private Async Sub W_ContentRendered(sender As Object, e As EventArgs)
        If Me.StartupDone Then Exit Sub
        ' Startup runs only when no shutdown is pending, _cntct is True and neither restart flag
        ' is set; otherwise control falls through to the shutdown check.
        If Not ShutDownRequested AndAlso _cntct AndAlso Not NeedRestartWithError AndAlso Not NeedRestart Then
            Dim watch As Stopwatch = Stopwatch.StartNew()
            Try
                ' Arabic resources are applied before LoadInterface, so the interface is built
                ' with them.
                If CurrentLanguage = ProgramLanguage.Arabe Then
                    ApplyLanguage(ArabicResources)
                End If
                Me.LoadInterface()
                Me.LoadRibbonTabs()
                ' The stopwatch covers only the language, interface and ribbon steps; StartWatch
                ' stores that time in milliseconds for the startup log line.
                watch.Stop()
                StartWatch = watch.ElapsedMilliseconds
                RegisterMainWindow(MainHandle(Me))
                DebugaerLt(3, "[14375]" & StartupTimeText(), "")
                ' ModuleWizardActivated selects the entry point: the shortcut wizard, or the first
                ' step built from FirstStep(Me).
                If ModuleWizardActivated Then
                    Me.StartShotCutWizardCommand()
                Else
                    NewStepCommand(FirstStep(Me))
                End If
            Catch ex As Exception
                Dim errorEntry = LogException(ex, "")
                Dim innerMessage As String = ""
                ' Only the inner exception's message is checked; when it contains the given
                ' marker, an entry is written through mRelaise and both restart flags are set.
                If Not IsNull(ex.InnerException) Then
                    innerMessage = ex.InnerException.Message
                    If Not IsNull(innerMessage) Then
                        If innerMessage.Contains("[10214]") Then
                            Dim written = mRelaise.Write("[10243]", "[3433]")
                            NeedRestartWithError = True
                            NeedRestart = True
                        End If
                        DebugaerLt(287, innerMessage, "")
                    End If
                End If
                ' Every startup failure shows the licence screen and records the inner message,
                ' which is an empty string when there is no inner exception.
                ShowLicence("[14422]")
                DebugaerLt(3, "[14455]" & ex.Message & "[14486]" & innerMessage, "")
                WriteStartupError("[14507]" & CStr(CurrentAct.HaveDays) & "[1152]" & innerMessage)
                ' Exit code 253 is set before ForceShutDown(True); the handler then goes on to the
                ' shutdown check below instead of returning.
                SetExitCode(253)
                ForceShutDown(True)
            End Try
        End If
        ' This check is reached after a successful startup, after a failed one and when startup
        ' was skipped, and only ShutDownRequested decides whether the session is closed.
        If Not ShutDownRequested Then Exit Sub
        Try
            ' The session is closed and awaited before the window closes. Any exception here is
            ' logged and the window still closes.
            Dim sessionState = Await CloseSessionAsync(CurrentActivID)
            ' ShutDownLine is set to 148 and written to the debug log together with the
            ' ShutDownRequested flag.
            ShutDownLine = 148
            DebugaerLt(201, "[14520]" & ShutDownLine.ToString(), "")
            DebugaerLt(3, "[14551]" & ShutDownRequested.ToString(), "")
            CloseApplication(Me)
        Catch ex As Exception
            Dim errorEntry = LogException(ex, "")
            ' CloseApplication runs on both the normal path and the exception path, so a failed
            ' session close never leaves the window open.
            CloseApplication(Me)
        End Try
    End Sub




End Class
