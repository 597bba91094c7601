' Stand-in for the Windows service manager, compiled in builds off Windows, where none exists.
' Each installed service is a text file named as the service in the folder "services" beside the
' program, holding its state word: Stopped or Running. No such file means not installed.
Imports System.IO

Namespace Global.System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Class ServiceController
        Private ReadOnly stateFile As String
        Private state As Nullable(Of ServiceControllerStatus)

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal name As String)
            stateFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "services", name)
        End Sub

        ' Like the framework's, the status is read once and kept until Refresh.
        Public ReadOnly Property Status() As ServiceControllerStatus
            Get
                If Not state.HasValue Then
                    If Not File.Exists(stateFile) Then
                        Throw New InvalidOperationException("Service " & Path.GetFileName(stateFile) & " was not found.")
                    End If
                    state = [Enum].Parse(GetType(ServiceControllerStatus), File.ReadAllText(stateFile).Trim())
                End If
                Return state.Value
            End Get
        End Property

        Public ReadOnly Property CanStop() As Boolean
            Get
                Return Status = ServiceControllerStatus.Running
            End Get
        End Property

        Public Sub Start()
            Move(ServiceControllerStatus.Stopped, ServiceControllerStatus.Running)
        End Sub

        Public Sub [Stop]()
            Move(ServiceControllerStatus.Running, ServiceControllerStatus.Stopped)
        End Sub

        Public Sub Refresh()
            state = Nothing
        End Sub

        Private Sub Move(ByVal fromState As ServiceControllerStatus, ByVal toState As ServiceControllerStatus)
            Refresh()
            If Status <> fromState Then
                Throw New InvalidOperationException("Service " & Path.GetFileName(stateFile) & " is " & Status.ToString() & ".")
            End If
            File.WriteAllText(stateFile, toState.ToString())
        End Sub
    End Class

End Namespace
