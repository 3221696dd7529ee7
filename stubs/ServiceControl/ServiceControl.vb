' Stand-in for Windows service control, which does not exist here: the ServiceController class that
' reads a service's status, and the programs installutil.exe and sc.exe that change it. They share
' the service table in the text file ServiceController.TableFile, one "Name Status" a line. This one
' program is built as installutil.exe; the start and test commands copy it to /windows/system32/sc.exe.
Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Class ServiceController
        Public Shared TableFile As String = Path.Combine(Path.GetTempPath(), "windows-services.txt")
        Public ServiceName As String
        Private CachedStatus As ServiceControllerStatus?

        Public Sub New()
        End Sub

        Public Sub New(Name As String)
            ServiceName = Name
        End Sub

        ' As on Windows, the status is read once and then kept; a service that is not installed throws.
        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                If CachedStatus Is Nothing Then
                    Dim Table = ReadTable()
                    If Not Table.ContainsKey(ServiceName) Then Throw New InvalidOperationException("Service " & ServiceName & " was not found.")
                    CachedStatus = Table(ServiceName)
                End If
                Return CachedStatus.Value
            End Get
        End Property

        Public Shared Function ReadTable() As Dictionary(Of String, ServiceControllerStatus)
            Dim Table As New Dictionary(Of String, ServiceControllerStatus)
            If File.Exists(TableFile) Then
                For Each Line In File.ReadAllLines(TableFile)
                    Dim Fields = Line.Split(" "c)
                    Table(Fields(0)) = [Enum].Parse(GetType(ServiceControllerStatus), Fields(1))
                Next
            End If
            Return Table
        End Function
    End Class

End Namespace

Module ServiceControl

    ' installutil.exe NAME.exe installs service NAME stopped, installutil.exe /u NAME.exe removes it;
    ' sc.exe start NAME and sc.exe stop NAME set the status of an installed service. installutil.exe
    ' looks for NAME.exe in its working directory and fails when it is not there.
    Function Main(Args As String()) As Integer
        Dim Table = ServiceController.ReadTable()
        Dim Name = Path.GetFileNameWithoutExtension(Args(Args.Length - 1))
        If Args(0) <> "start" And Args(0) <> "stop" And Not File.Exists(Args(Args.Length - 1)) Then
            Console.Error.WriteLine("Cannot find the service program " & Path.GetFullPath(Args(Args.Length - 1)) & ".")
            Return 1
        End If
        Select Case Args(0)
            Case "start", "stop"
                If Not Table.ContainsKey(Name) Then
                    Console.Error.WriteLine("The specified service does not exist as an installed service.")
                    Return 1
                End If
                Table(Name) = If(Args(0) = "start", ServiceControllerStatus.Running, ServiceControllerStatus.Stopped)
            Case "/u"
                Table.Remove(Name)
            Case Else
                Table(Name) = ServiceControllerStatus.Stopped
        End Select
        File.WriteAllLines(ServiceController.TableFile, Table.Select(Function(Service) Service.Key & " " & Service.Value.ToString()))
        Return 0
    End Function

End Module
