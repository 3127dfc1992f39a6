' Runs a pool of copies of an external executable, each driven by its own worker thread, feeding
' them requests on standard input and reading JSON answers from standard output. A supervisor
' thread started by StartExecutionThread creates up to m_MaxCamInstances workers, restarts any
' whose thread or process has ended, and raises m_AllArgsProcessed when nothing is queued or in
' flight. Each worker takes a QuestionDTO from the caller's delegate or the argument queue, writes
' it wrapped in marker tokens, and waits until Thread_OutputDataReceived stores the matching
' AnswerDTO in the ThreadData slot named by the answer's thread index. Answers then go to the
' result queue or the m_AnswerReceived event, depending on the return mode. A one-minute timer
' turns answer counts into Statistics, and StopExecutionThread sets a shared flag and blocks until
' the supervisor and all workers have ended.
Imports CalraVex.Data
Imports Newtonsoft.Json

''' <summary>
''' queste classi servono per interfacciarsi con il thread, e creano una coda di richieste per minimizzare gli interventi da
''' parte di chi implementa la manager.
''' </summary>
Public Class ExecProcessManager
    Implements IDisposable

    ''' <summary>
    ''' QUEUE puts finished answers in the result queue for polling; EVENT_ raises m_AnswerReceived
    ''' on the worker thread that handled the answer.
    ''' </summary>
    Public Enum ReturnModes
        QUEUE = 1
        EVENT_ = 2
    End Enum

    Private Enum ProcessManagerStates
        [NULL] = 0
        [OPEN] = 1
        [CLOSE] = 2
    End Enum
    Public Enum ExecutionThreadStatuses
        RUNNING = 1
        [STOPPED] = 2
    End Enum

    ''' <summary>
    ''' Raised on a separate short-lived thread once per one-second supervisor pass for as long as
    ''' the pool stays idle, so handlers may run many times.
    ''' </summary>
    Public Event m_AllArgsProcessed()
    Public Event m_AnswerReceived(ByVal result As AnswerDTO)
    ''' <summary>
    ''' Raised on each timer tick, and once with zero answer counts from the supervisor thread on
    ''' its first pass.
    ''' </summary>
    Public Event m_Statistics(ByVal Statistics As Statistics)
    ''' <summary>
    ''' A DispatcherTimer ticks on the dispatcher of the thread that constructs the manager, so
    ''' statistics are produced there and not on a worker thread.
    ''' </summary>
    Private m_StatisticsTimer As New System.Windows.Threading.DispatcherTimer(System.Windows.Threading.DispatcherPriority.Background)

    Private m_ProcessManagerState As ProcessManagerStates
    Private m_ReturnMode As ReturnModes
    Private m_nGroupId As Integer = 0
    Private m_ExecEnvironment As Constants.EXECENVIRONMENTS = Constants.EXECENVIRONMENTS.NULL
    Private m_ExecutionThread As Threading.Thread
    Private m_ExecutionThreadStatus As ExecutionThreadStatuses = ExecutionThreadStatuses.STOPPED
    Private m_ThreadList() As Threading.Thread
    Private m_ThreadDataList() As ThreadData
    ''' <summary>
    ''' Shared stop flag: set by StopExecutionThread and polled by the supervisor and every worker
    ''' loop; the supervisor clears it again once all workers have ended.
    ''' </summary>
    Private m_bStopProcess As Boolean = False
    ''' <summary>
    ''' Set by the supervisor just before it returns; StopExecutionThread polls it.
    ''' </summary>
    Private m_bExecutionThreadStoped As Boolean = False
    ''' <summary>
    ''' Read only when the supervisor builds a new thread list, so a change made while running takes
    ''' effect after a stop and start.
    ''' </summary>
    Private m_MaxCamInstances As Integer = 1
    Private m_sProcessFileName As String = ""
    Private m_sProcessArguments As String = ""
    Private ArgumentsQueueLock As New Object
    Private m_ArgumentsQueue As New Queue(Of QuestionDTO)
    Private ArgumentsResultQueueLock As New Object
    Private m_ArgumentsResultQueue As New Queue(Of AnswerDTO)

    ''' <summary>
    ''' When set, workers take requests from this delegate and never read the argument queue.
    ''' </summary>
    Private m_delGetNextProcessArgs As Func(Of QuestionDTO)
    Private m_delPreProcess As Func(Of QuestionDTO, QuestionDTO)
    Private m_delPostProcess As Action(Of AnswerDTO)

    ''' <summary>
    ''' Answers counted since the last tick; workers increment it, and the tick copies it and resets
    ''' it.
    ''' </summary>
    Private m_nLastMinAnswerCounter As Integer = 0
    Private PerMinResultQueueLock As New Object
    ''' <summary>
    ''' Rolling window of per-minute answer counts, newest last, capped at 60 entries by the timer.
    ''' </summary>
    Private m_PerMinResultQueue As New Queue(Of Integer)
    ''' <summary>
    ''' Never reset, so only one initial Statistics event is raised per manager, even across
    ''' restarts.
    ''' </summary>
    Private m_bFirstStatistics As Boolean = False

    ''' <summary>
    ''' permette di definire la funzione che viene chiamata dal thread quando è in buffer vuoto.
    ''' </summary>
    ''' <param name="GetNextProcessArgs">delegate che ritorna le informazioni sulla prossima richiesta da eseguire e
    ''' un supporto per definire la stessa</param>
    Public Sub SetGetNextProcessArgs(ByVal GetNextProcessArgs As Func(Of QuestionDTO))
        m_delGetNextProcessArgs = GetNextProcessArgs
    End Sub
    ''' <summary>
    ''' permette di definire la funzione che viene chiamata dal thread poco prima di inserire l'argomento nell'eseguibile
    ''' così si può fare ogni genere di elaborazione (es. prepara serie di autoextremals)
    ''' </summary>
    Public Sub SetPreProcess(ByVal PreProcess As Func(Of QuestionDTO, QuestionDTO))
        ' The returned question replaces the original, so it is what gets sent and stored as the
        ' slot's current request.
        m_delPreProcess = PreProcess
    End Sub
    ''' <summary>
    ''' permette di definire la funzione che viene chiamata dal thread subito dopo aver ricevuto il risultato
    ''' così si può fare ogni genere di elaborazione sul risultato (es. calcolo serie di autoextremals per grafico)
    ''' </summary>
    Public Sub SetPostProcess(ByVal PostProcess As Action(Of AnswerDTO))
        ' Runs on the worker thread before the answer is counted and delivered, so changes to the
        ' AnswerDTO reach queue readers and event handlers.
        m_delPostProcess = PostProcess
    End Sub

    ''' <summary>
    ''' Stores the launch settings, clamps the instance count and starts the statistics timer at
    ''' once; no worker runs until StartExecutionThread.
    ''' </summary>
    Public Sub New(
        ByVal nGroupId As Integer,
        ByVal nEnvironment As Constants.EXECENVIRONMENTS,
        ByVal sProcessFileName As String,
        ByVal sProcessArguments As String,
        ByVal nMaxCamInstances As Integer,
        ByVal nReturnMode As ReturnModes
        )
        m_nGroupId = nGroupId
        m_ExecEnvironment = nEnvironment
        m_sProcessFileName = sProcessFileName
        m_sProcessArguments = sProcessArguments
        SetMaxCamInstances(nMaxCamInstances)
        m_ReturnMode = nReturnMode

        m_StatisticsTimer.Interval = TimeSpan.FromMinutes(1)
        AddHandler m_StatisticsTimer.Tick, AddressOf StatisticsTimer_Tick
        m_StatisticsTimer.Start()
    End Sub

    Public Function ArgumentsEnqueue(ByVal ProcessArgs As QuestionDTO) As Boolean
        ' Requests with a non-positive id or no arguments are refused with False; workers apply
        ' the same test to whatever they fetch.
        If ProcessArgs.nId <= 0 OrElse ProcessArgs.Args.Count = 0 Then Return False
        SyncLock ArgumentsQueueLock
            m_ArgumentsQueue.Enqueue(ProcessArgs)
        End SyncLock
        Return True
    End Function
    Public Function ArgumentsDequeue() As QuestionDTO
        Dim ProcessArgsData As QuestionDTO = Nothing
        SyncLock ArgumentsQueueLock
            If m_ArgumentsQueue.Count > 0 Then
                ProcessArgsData = m_ArgumentsQueue.Dequeue
            End If
        End SyncLock
        Return ProcessArgsData
    End Function
    Public Function ArgumentsQueueCount() As Integer
        Dim nResult As Integer = 0
        SyncLock ArgumentsQueueLock
            nResult = m_ArgumentsQueue.Count
        End SyncLock
        Return nResult
    End Function
    ''' <summary>
    ''' Returns the queue object itself, not a copy, so its contents change while workers dequeue
    ''' under ArgumentsQueueLock.
    ''' </summary>
    ReadOnly Property ArgumentsQueue() As Queue(Of QuestionDTO)
        Get
            Return m_ArgumentsQueue
        End Get
    End Property

    Public Function ArgumentsResultEnqueue(ByVal ProcessArgsResult As AnswerDTO) As Boolean
        SyncLock ArgumentsResultQueueLock
            m_ArgumentsResultQueue.Enqueue(ProcessArgsResult)
        End SyncLock
        Return True
    End Function
    ''' <summary>
    ''' Returns Nothing when no result is waiting; the queue is filled only in QUEUE mode.
    ''' </summary>
    Public Function ArgumentsResultDequeue() As AnswerDTO
        Dim ProcessArgsResult As AnswerDTO = Nothing
        SyncLock ArgumentsResultQueueLock
            If m_ArgumentsResultQueue.Count > 0 Then
                ProcessArgsResult = m_ArgumentsResultQueue.Dequeue
            End If
        End SyncLock
        Return ProcessArgsResult
    End Function
    Public Function ArgumentsResultQueueCount() As Integer
        Dim nResult As Integer = 0
        SyncLock ArgumentsResultQueueLock
            nResult = m_ArgumentsResultQueue.Count
        End SyncLock
        Return nResult
    End Function
    ReadOnly Property ArgumentsResultQueue() As Queue(Of AnswerDTO)
        Get
            Return m_ArgumentsResultQueue
        End Get
    End Property
    Public Sub SetMaxCamInstances(ByVal nValue As Integer)
        ' Caps the pool at the processor count: a request for 12 on an 8-core machine gives 8,
        ' while a smaller request is kept.
        m_MaxCamInstances = Math.Min(Environment.ProcessorCount, nValue)
    End Sub
    Friend ReadOnly Property ExecEnvironment() As Constants.EXECENVIRONMENTS
        Get
            Return m_ExecEnvironment
        End Get
    End Property

    ReadOnly Property ExecutionThreadStatus() As ExecutionThreadStatuses
        Get
            Return m_ExecutionThreadStatus
        End Get
    End Property

    Friend ReadOnly Property ThreadDataList() As ThreadData()
        Get
            Return m_ThreadDataList
        End Get
    End Property

    ReadOnly Property nQuestionInQueue() As Integer
        Get
            ' Adds the requests still queued to those already sent to a process and awaiting an
            ' answer.
            Return ArgumentsQueueCount() + nCalculatingProcesses
        End Get
    End Property
    ReadOnly Property nRunningProcesses() As Integer
        Get
            If ThreadDataList Is Nothing Then Return 0
            ' Counts slots holding a ThreadData, meaning workers that have started at least once,
            ' whether or not they are busy.
            Return ThreadDataList.Count(Function(x) x IsNot Nothing)
        End Get
    End Property
    ReadOnly Property nCalculatingProcesses() As Integer
        Get
            If ThreadDataList Is Nothing Then Return 0
            ' Only WAITINGANSWER counts; a slot whose answer has arrived but is still being
            ' delivered is not included.
            Return ThreadDataList.Count(Function(x) x IsNot Nothing AndAlso x.ProcessStatus = ThreadData.ProcessStatuses.WAITINGANSWER)
        End Get
    End Property
    ReadOnly Property PerMinResultQueue() As Queue(Of Integer)
        Get
            Return m_PerMinResultQueue
        End Get
    End Property

    ''' <summary>
    ''' Appends this minute's count and drops the oldest entry beyond 60. It then reports this
    ''' minute's count, a sum over the entries visited from index Count down to Count - 5 (indices
    ''' 60 to 55 when the window is full), and the sum of the whole window, with the live slot
    ''' counts alongside.
    ''' </summary>
    Private Sub StatisticsTimer_Tick()
        Dim nOutputStatistics As Integer = 0
        Dim nOutputMean5 As Integer = 0
        Dim nOutputTotal As Integer = 0
        SyncLock PerMinResultQueueLock
            m_PerMinResultQueue.Enqueue(m_nLastMinAnswerCounter)
            If m_PerMinResultQueue.Count > 60 Then m_PerMinResultQueue.Dequeue()
            nOutputStatistics = m_nLastMinAnswerCounter
            Dim nMax, nMin As Integer
            nMax = m_PerMinResultQueue.Count
            nMin = m_PerMinResultQueue.Count - 5
            For i As Integer = nMax To nMin Step -1
                nOutputMean5 += m_PerMinResultQueue(i)
            Next
            nOutputTotal = m_PerMinResultQueue.Sum
        End SyncLock
        ' Reset after the snapshot, so answers that workers count from here on fall into the next
        ' minute.
        m_nLastMinAnswerCounter = 0

        RaiseEvent m_Statistics(New Statistics(nRunningProcesses, nCalculatingProcesses, nOutputStatistics, nOutputMean5, nOutputTotal, nQuestionInQueue))
    End Sub

    ''' <summary>
    ''' The flags are cleared before the supervisor starts, so it does not see a stop request left
    ''' over from a previous run; a second call while running returns at once.
    ''' </summary>
    Public Sub StartExecutionThread()
        ' se i thread son gia in esecuzione esce senza fare nulla
        If m_ExecutionThreadStatus = ExecutionThreadStatuses.RUNNING Then Exit Sub
        m_bStopProcess = False
        m_bExecutionThreadStoped = False
        m_ExecutionThread = New Threading.Thread(Sub() ExecutionProcess())
        m_ExecutionThread.SetApartmentState(Threading.ApartmentState.STA)
        m_ExecutionThread.Start()
        m_ExecutionThreadStatus = ExecutionThreadStatuses.RUNNING
        m_ProcessManagerState = ProcessManagerStates.OPEN
    End Sub
    ''' <summary>
    ''' Blocks the caller, polling every 100 ms, until the supervisor reports that its workers are
    ''' gone and its thread has ended. Clearing m_ThreadList makes the next start build a fresh
    ''' pool; m_ThreadDataList is kept.
    ''' </summary>
    Public Sub StopExecutionThread()
        ' se il thread non è in esecuzione esce senza fare nulla
        If m_ExecutionThreadStatus = ExecutionThreadStatuses.STOPPED Then Exit Sub
        m_bStopProcess = True
        Do While m_bExecutionThreadStoped = False
            System.Threading.Thread.Sleep(100)
        Loop
        If m_ExecutionThread IsNot Nothing Then
            Do Until m_ExecutionThread.ThreadState = Threading.ThreadState.Aborted _
                Or m_ExecutionThread.ThreadState = Threading.ThreadState.Stopped _
                Or m_ExecutionThread.ThreadState = Threading.ThreadState.Suspended
                System.Threading.Thread.Sleep(100)
            Loop
            m_ExecutionThread = Nothing
        End If
        m_ThreadList = Nothing
        m_ExecutionThreadStatus = ExecutionThreadStatuses.STOPPED
        m_ProcessManagerState = ProcessManagerStates.CLOSE
    End Sub

    ''' <summary>
    ''' Supervisor loop, one pass per second: handle a stop request, build the pool if needed,
    ''' replace dead workers, check for idleness, and send the first statistics.
    ''' </summary>
    Private Sub ExecutionProcess()
        Dim bStopReceived As Boolean = False
        Dim nQueueCount As Integer = 0
        Do Until bStopReceived = True
            bStopReceived = m_bStopProcess
            If bStopReceived = True Then
                ' Workers read the same flag, send quit and return; here the supervisor busy-waits
                ' until no worker thread is alive, then empties the slots and clears the flag.
                If m_ThreadList IsNot Nothing AndAlso m_ThreadList.Count > 0 AndAlso m_ThreadList(0) IsNot Nothing Then
                    m_bStopProcess = True
                    Dim bAnyAlive As Boolean = True
                    Do While bAnyAlive = True
                        bAnyAlive = False
                        For Each myThread As Threading.Thread In m_ThreadList
                            If myThread IsNot Nothing Then
                                If myThread.IsAlive = True Then
                                    bAnyAlive = True
                                End If
                            End If
                        Next
                    Loop
                    For nThreadIndex As Integer = 0 To m_ThreadList.Count - 1
                        m_ThreadList(nThreadIndex) = Nothing
                    Next
                    m_bStopProcess = False
                End If
                m_bExecutionThreadStoped = True
                Exit Sub
            End If

            If m_ThreadList Is Nothing OrElse m_ThreadList.Count = 0 Then
                ' Built on the first pass or after a stop has cleared m_ThreadList; each worker
                ' fills its own ThreadData slot.
                ReDim m_ThreadList(0 To m_MaxCamInstances - 1)
                ReDim m_ThreadDataList(0 To m_MaxCamInstances - 1)
                For i As Integer = 0 To m_MaxCamInstances - 1
                    ' Each lambda captures its own copy of the slot number; capturing the For
                    ' variable would share one variable across all iterations.
                    Dim nSlot As Integer = i
                    m_ThreadList(nSlot) = New Threading.Thread(Sub() ThreadFunction(nSlot))
                    m_ThreadList(nSlot).SetApartmentState(Threading.ApartmentState.STA)
                    m_ThreadList(nSlot).Start()
                    Threading.Thread.Sleep(100)
                Next
            End If

            For n As Integer = 0 To m_ThreadList.Count - 1
                If n < m_ThreadList.Count Then
                    Dim myThread As Threading.Thread = m_ThreadList(n)
                    If myThread IsNot Nothing Then
                        ' Restarts the slot when its thread has ended, or when its worker is past
                        ' TOBESTARTED but its process is missing or has exited. Workers clear
                        ' Process when they return, so a finished worker is caught by one test or
                        ' the other. A slot still in TOBESTARTED is left alone while its worker
                        ' may be launching.
                        If Not (myThread.ThreadState <> Threading.ThreadState.Stopped _
                                AndAlso myThread.ThreadState <> Threading.ThreadState.Aborted _
                                AndAlso myThread.ThreadState <> Threading.ThreadState.Suspended) _
                            OrElse (m_ThreadDataList IsNot Nothing _
                            AndAlso m_ThreadDataList(n).ProcessStatus <> ThreadData.ProcessStatuses.TOBESTARTED _
                            AndAlso (m_ThreadDataList(n).Process Is Nothing _
                                OrElse (m_ThreadDataList(n).Process IsNot Nothing _
                                AndAlso m_ThreadDataList(n).Process.HasExited) _
                        )) Then
                            If m_ThreadDataList(n).Process IsNot Nothing Then
                                Try
                                    ' Kill errors, such as on a process that has already exited,
                                    ' are ignored so that the restart still goes ahead.
                                    m_ThreadDataList(n).Process.Kill()
                                Catch ex As Exception

                                End Try
                            End If
                            System.Threading.Thread.Sleep(100)
                            ' Waits for the old thread to end before starting its replacement, so
                            ' two workers never run in one slot at once.
                            Do Until myThread.ThreadState = Threading.ThreadState.Aborted _
                                Or myThread.ThreadState = Threading.ThreadState.Stopped _
                                Or myThread.ThreadState = Threading.ThreadState.Suspended
                                System.Threading.Thread.Sleep(100)
                            Loop
                            myThread = Nothing
                            Dim nSlot As Integer = n
                            m_ThreadList(n) = New Threading.Thread(Sub() ThreadFunction(nSlot))
                            m_ThreadList(n).SetApartmentState(Threading.ApartmentState.STA)
                            m_ThreadList(n).Start()
                        End If
                    Else
                        Dim nSlot As Integer = n
                        If nSlot < m_ThreadList.Count Then
                            m_ThreadList(nSlot) = New Threading.Thread(Sub() ThreadFunction(nSlot))
                            m_ThreadList(nSlot).SetApartmentState(Threading.ApartmentState.STA)
                            m_ThreadList(nSlot).Start()
                        End If
                    End If
                End If
            Next

            SyncLock ArgumentsQueueLock
                nQueueCount = m_ArgumentsQueue.Count
            End SyncLock
            ' Idle means nothing queued and no slot waiting for or delivering an answer; with
            ' GetNextProcessArgs set, only the slot states and anything enqueued by hand count.
            If nQueueCount = 0 Then
                Dim bBusy As Boolean = False
                For Each myThreadData As ThreadData In m_ThreadDataList
                    If myThreadData.ProcessStatus = ThreadData.ProcessStatuses.WAITINGANSWER _
                        OrElse myThreadData.ProcessStatus = ThreadData.ProcessStatuses.ANSWERRECEIVED Then bBusy = True : Exit For
                Next
                If bBusy = False Then
                    ' Raising the event on its own STA thread keeps slow handlers from holding up
                    ' the supervisor loop.
                    Dim thrEvent As New Threading.Thread(Sub()
                                                             RaiseEvent m_AllArgsProcessed()
                                                         End Sub)
                    thrEvent.SetApartmentState(Threading.ApartmentState.STA)
                    thrEvent.Start()
                End If
            End If

            If m_bFirstStatistics = False Then
                m_bFirstStatistics = True
                ' Gives subscribers the slot counts at once, without waiting for the first
                ' one-minute tick.
                RaiseEvent m_Statistics(New Statistics(nRunningProcesses, nCalculatingProcesses, 0, 0, 0, 0))
            End If
            Threading.Thread.Sleep(1000)
        Loop
    End Sub
    ''' <summary>
    ''' Worker for one slot: registers a fresh ThreadData in TOBESTARTED, launches the executable
    ''' and serves one request at a time until a stop is requested or the process exits.
    ''' </summary>
    Private Sub ThreadFunction(ByVal ThreadIndex As Integer)
        Dim myThreadData As ThreadData = New ThreadData
        m_ThreadDataList(ThreadIndex) = myThreadData
        ' The first argument joins the group id and slot index with no separator, so group 3 and
        ' slot 12 give 312, followed by the configured arguments in quotes.
        Dim processStartInfo As New Diagnostics.ProcessStartInfo(m_sProcessFileName, m_nGroupId.ToString() & ThreadIndex.ToString() & " " & """" & m_sProcessArguments & """")
        processStartInfo.RedirectStandardInput = True
        processStartInfo.RedirectStandardOutput = True
        processStartInfo.UseShellExecute = False
        processStartInfo.CreateNoWindow = True
        Dim process As Diagnostics.Process = Diagnostics.Process.Start(processStartInfo)
        AddHandler process.OutputDataReceived, AddressOf Thread_OutputDataReceived
        If process IsNot Nothing Then
            ' Lines are read asynchronously, so Thread_OutputDataReceived runs on another thread
            ' and reaches this worker only through ThreadData.
            process.BeginOutputReadLine()
            myThreadData.SetProcess(process)
            ' NULL marks the slot ready for a request and takes it out of TOBESTARTED, so the
            ' supervisor now watches this process.
            myThreadData.SetProcessStatus(ThreadData.ProcessStatuses.NULL)

            Do Until m_bStopProcess = True OrElse process.HasExited
                Select Case myThreadData.ProcessStatus
                    Case ThreadData.ProcessStatuses.NULL
                        Dim myQuestion As QuestionDTO = Nothing
                        If m_delGetNextProcessArgs IsNot Nothing Then
                            myQuestion = m_delGetNextProcessArgs.Invoke()
                        Else
                            myQuestion = ArgumentsDequeue()
                        End If
                        ' A missing question, or one with a non-positive id or no arguments,
                        ' leaves the slot in NULL, and the next pass tries again after about 10
                        ' ms.
                        If myQuestion IsNot Nothing AndAlso myQuestion.nId > 0 AndAlso myQuestion.Args.Count <> 0 Then
                            If m_delPreProcess IsNot Nothing Then
                                myQuestion = m_delPreProcess.Invoke(myQuestion)
                            End If
                            myThreadData.SetCurrRequest(myQuestion)
                            ' The answer's nThreadIndex is what the output handler uses to find
                            ' this slot.
                            myQuestion.SetThreadIndex(ThreadIndex)
                            Dim sArgs As String = "#8477271#" & myQuestion.sProcessArgs & "#8477271#"
                            ' The status is set before writing, so a fast answer's ANSWERRECEIVED
                            ' cannot be overwritten with WAITINGANSWER and leave the slot waiting
                            ' for good.
                            myThreadData.SetProcessStatus(ThreadData.ProcessStatuses.WAITINGANSWER)
                            process.StandardInput.WriteLine(sArgs)
                        End If

                    Case ThreadData.ProcessStatuses.WAITINGANSWER
                        Threading.Thread.Sleep(10)
                    Case ThreadData.ProcessStatuses.ANSWERRECEIVED
                        If m_delPostProcess IsNot Nothing Then
                            m_delPostProcess.Invoke(myThreadData.nProcResult)
                        End If
                        m_nLastMinAnswerCounter += 1
                        Select Case m_ReturnMode
                            Case ReturnModes.QUEUE
                                ArgumentsResultEnqueue(myThreadData.nProcResult)
                            Case ReturnModes.EVENT_
                                RaiseEvent m_AnswerReceived(myThreadData.nProcResult)
                        End Select
                        ' vado a cercare un altro processo perchè son soddisfatto
                        myThreadData.SetProcessStatus(ThreadData.ProcessStatuses.NULL)
                End Select
                Threading.Thread.Sleep(10)
            Loop
            ' Only an explicit stop sends quit; if the process exited on its own, nothing is
            ' written and the supervisor restarts the slot.
            If m_bStopProcess = True Then
                process.StandardInput.WriteLine("quit")
            End If
        End If
        ' A cleared Process lets the supervisor see the slot as finished and restart it when no
        ' stop is pending.
        myThreadData.SetProcess(Nothing)
    End Sub
    ''' <summary>
    ''' Runs on a reader thread for each line the child writes; only lines that start and end with
    ''' the 9-character answer marker are used, and all others are ignored.
    ''' </summary>
    Private Sub Thread_OutputDataReceived(ByVal sender As Object, ByVal e As Diagnostics.DataReceivedEventArgs)
        Dim sOutput As String = e.Data
        If Not String.IsNullOrWhiteSpace(sOutput) AndAlso sOutput.StartsWith("#8376261#") AndAlso sOutput.EndsWith("#8376261#") Then
            ' sto accettando SOLO tramite chiusura di apici, nessuna differenziazione di gruppo
            ' visto che vado io a comandare da input
            sOutput = sOutput.Substring(9, sOutput.Length - 18)
            ' With both markers removed, a 40-character line leaves the 22 characters starting at
            ' index 9, which must be the JSON of an AnswerDTO.
            Dim result As AnswerDTO = JsonConvert.DeserializeObject(Of AnswerDTO)(sOutput)
            ' The slot is chosen by the answer's own nThreadIndex, not by which process wrote it;
            ' the result is stored before the status changes, so the worker never reads a missing
            ' result.
            m_ThreadDataList(result.nThreadIndex).SetProcResult(result)
            m_ThreadDataList(result.nThreadIndex).SetProcessStatus(ThreadData.ProcessStatuses.ANSWERRECEIVED)
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Per rilevare chiamate ridondanti

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' StopExecutionThread runs whatever the value of disposing, and the flag makes repeated
        ' calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
            End If

            StopExecutionThread()
            Me.disposedValue = True
        End If
    End Sub

    ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
''' <summary>
''' Per-slot state shared by one worker thread, the output handler and the supervisor: status,
''' request in flight, last answer and running process.
''' </summary>
Public Class ThreadData
    ''' <summary>
    ''' processo in esecuzione
    ''' </summary>
    Public Enum ProcessStatuses
        [NULL] = 0
        [WAITINGANSWER] = 1
        [ANSWERRECEIVED] = 2
        ''' <summary>
        ''' Status of every new ThreadData; the supervisor leaves such a slot alone, and the worker
        ''' moves out of it only once its process has started.
        ''' </summary>
        [TOBESTARTED] = 10
    End Enum
    Private m_ProcessStatus As ProcessStatuses = ProcessStatuses.TOBESTARTED
    ReadOnly Property ProcessStatus() As ProcessStatuses
        Get
            Return m_ProcessStatus
        End Get
    End Property
    Friend Sub SetProcessStatus(ByVal value As ProcessStatuses)
        m_ProcessStatus = value
    End Sub
    Private m_CurrRequest As QuestionDTO
    ReadOnly Property CurrRequest() As QuestionDTO
        Get
            Return m_CurrRequest
        End Get
    End Property
    Friend Sub SetCurrRequest(ByVal value As QuestionDTO)
        m_CurrRequest = value
    End Sub
    Private m_nProcResult As AnswerDTO
    ReadOnly Property nProcResult() As AnswerDTO
        Get
            Return m_nProcResult
        End Get
    End Property
    Friend Sub SetProcResult(ByVal value As AnswerDTO)
        m_nProcResult = value
    End Sub
    Private m_Process As Diagnostics.Process
    ReadOnly Property Process() As Diagnostics.Process
        Get
            Return m_Process
        End Get
    End Property
    Friend Sub SetProcess(ByVal value As Diagnostics.Process)
        m_Process = value
    End Sub

End Class
