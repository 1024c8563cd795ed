' Exposes shared objects under the My namespace for a WPF application: the running application
' cast to the project's own Application class, plus computer, user, log and window accessors.
' Every accessor except Application gets its object lazily from a ThreadSafeObjectProvider, so
' each thread gets its own instance, created on first use. Through the MyGroupCollection
' attribute, Visual Basic's My mechanism gives MyWindows one property per Window type. That
' property calls Create__Instance__ to read the window and Dispose__Instance__ when it is set to
' Nothing.
Imports System.Windows


Namespace My
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Module MyWpfExtenstionModule

        Private ReadOnly s_Computer As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer)
        Private ReadOnly s_User As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User)
        Private ReadOnly s_Windows As New ThreadSafeObjectProvider(Of MyWindows)
        Private ReadOnly s_Log As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log)

        Friend ReadOnly Property Application() As Global.DENTEX.Application
            Get
                ' CType throws InvalidCastException if the current application is some other
                ' Application type, and yields Nothing when there is no current application.
                Return CType(Global.System.Windows.Application.Current, Global.DENTEX.Application)
            End Get
        End Property

        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.Computer
            Get
                Return s_Computer.GetInstance()
            End Get
        End Property

        Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.User
            Get
                Return s_User.GetInstance()
            End Get
        End Property

        Friend ReadOnly Property Log() As Global.Microsoft.VisualBasic.Logging.Log
            Get
                Return s_Log.GetInstance()
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerHidden()>
        Friend ReadOnly Property Windows() As MyWindows
            Get
                Return s_Windows.GetInstance()
            End Get
        End Property

        <Global.Microsoft.VisualBasic.MyGroupCollection("System.Windows.Window", "Create__Instance__", "Dispose__Instance__", "My.MyWpfExtenstionModule.Windows")>
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
        Friend NotInheritable Class MyWindows

            ''' <summary>
            ''' Being thread-static, the table starts as Nothing on every thread, which is why it is
            ''' created on demand below.
            ''' </summary>
            <Global.System.ThreadStatic()>
            Private Shared s_WindowBeingCreated As Global.System.Collections.Hashtable


            <Global.System.Diagnostics.DebuggerHidden()>
            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
            Public Sub New()
                MyBase.New()
            End Sub

            <Global.System.Diagnostics.DebuggerHidden()>
            Private Shared Function Create__Instance__(Of T As {New, Global.System.Windows.Window})(ByVal instance As T) As T
                ' A new window is built only when the backing field is still Nothing; otherwise
                ' the existing one is returned unchanged.
                If instance Is Nothing Then
                    If s_WindowBeingCreated IsNot Nothing Then
                        ' This catches re-entry, such as a window's constructor reading its own
                        ' My.Windows property before that property has a value. Without this check
                        ' the read would recurse without end; with it, the read fails at once.
                        If s_WindowBeingCreated.ContainsKey(GetType(T)) Then
                            Throw New Global.System.InvalidOperationException("A window of this type is already being created.")
                        End If
                    Else
                        s_WindowBeingCreated = New Global.System.Collections.Hashtable()
                    End If
                    s_WindowBeingCreated.Add(GetType(T), Nothing)
                    Try
                        Return New T()
                    Finally
                        ' Removal sits in Finally so that a constructor that throws does not leave
                        ' the type marked, and a later access can try again.
                        s_WindowBeingCreated.Remove(GetType(T))
                    End Try
                Else
                    Return instance
                End If
            End Function

            <Global.System.Diagnostics.DebuggerHidden()>
            Private Sub Dispose__Instance__(Of T As Global.System.Windows.Window)(ByRef instance As T)
                ' This only clears the reference; it does not close the window.
                instance = Nothing
            End Sub

            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
            Public Overrides Function Equals(ByVal o As Object) As Boolean
                Return MyBase.Equals(o)
            End Function

            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
            Public Overrides Function GetHashCode() As Integer
                Return MyBase.GetHashCode()
            End Function

            ''' <summary>
            ''' Overloads hides Object.GetType for this class and reports MyWindows directly.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
            Friend Overloads Function [GetType]() As Global.System.Type
                Return GetType(MyWindows)
            End Function

            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
            Public Overrides Function ToString() As String
                Return MyBase.ToString()
            End Function

        End Class
    End Module
End Namespace
