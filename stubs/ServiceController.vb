' Stand-in for the Windows Service Control Manager behind System.ServiceProcess.ServiceController,
' for builds off Windows. Its services are the lines of a text file: the one SERVICES_FILE names,
' else services.txt beside the program. One service a line:
'   name|display name|state|names of the services it depends on, comma separated
' Every call reads the file again; Start and Stop write the new state back to it.
Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController

        Public Property ServiceName As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            ServiceName = name
        End Sub

        Shared Function TableFile() As String
            Dim file As String = Environment.GetEnvironmentVariable("SERVICES_FILE")
            If String.IsNullOrEmpty(file) Then file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "services.txt")
            Return file
        End Function

        Shared Function ReadTable() As List(Of String())
            Return File.ReadAllLines(TableFile()).Where(Function(l) l.Trim() <> "").Select(Function(l) l.Split("|"c)).ToList()
        End Function

        Shared Function SameName(ByVal a As String, ByVal b As String) As Boolean
            'service names match whatever their case
            Return String.Equals(a.Trim(), b.Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        Function Entry(ByVal table As List(Of String())) As String()
            Dim found As String() = table.FirstOrDefault(Function(f) SameName(f(0), ServiceName))
            If found Is Nothing Then Throw New InvalidOperationException("Service " & ServiceName & " was not found.")
            Return found
        End Function

        ''' <summary>
        ''' Read from the file on every get, while the real Status is a cached value that changes
        ''' only after Refresh is called.
        ''' </summary>
        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Return [Enum].Parse(GetType(ServiceControllerStatus), Entry(ReadTable())(2).Trim())
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return Entry(ReadTable())(1)
            End Get
        End Property

        Sub WriteStatus(ByVal status As ServiceControllerStatus)
            Dim table As List(Of String()) = ReadTable()
            Entry(table)(2) = status.ToString()
            File.WriteAllLines(TableFile(), table.Select(Function(f) String.Join("|", f)))
        End Sub

        ''' <summary>
        ''' Writes Running at once, with no StartPending state and no error for a service that
        ''' already runs, while the real Start only sends the request and throws
        ''' InvalidOperationException if the service is running.
        ''' </summary>
        Public Sub Start()
            WriteStatus(ServiceControllerStatus.Running)
        End Sub

        Public Sub [Stop]()
            WriteStatus(ServiceControllerStatus.Stopped)
        End Sub

        Public Sub Close()
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
            Dim until As Date = Now.Add(timeout)
            Do While Status <> desiredStatus
                If Now > until Then Throw New TimeoutException("Service " & ServiceName & " did not reach " & desiredStatus.ToString() & ".")
                Threading.Thread.Sleep(250)
            Loop
        End Sub

        Public ReadOnly Property ServicesDependedOn As ServiceController()
            Get
                Return Entry(ReadTable())(3).Split(","c).Where(Function(n) n.Trim() <> "").Select(Function(n) New ServiceController(n.Trim())).ToArray()
            End Get
        End Property

        Public ReadOnly Property DependentServices As ServiceController()
            Get
                Dim table As List(Of String()) = ReadTable()
                Entry(table)
                Return table.Where(Function(f) f(3).Split(","c).Any(Function(n) SameName(n, ServiceName))).Select(Function(f) New ServiceController(f(0))).ToArray()
            End Get
        End Property

        Public Shared Function GetServices() As ServiceController()
            Return ReadTable().Select(Function(f) New ServiceController(f(0))).ToArray()
        End Function

    End Class

End Namespace
