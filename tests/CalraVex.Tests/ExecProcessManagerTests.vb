Imports System.Collections.Concurrent
Imports CalraVex
Imports CalraVex.Data
Imports Xunit

Public Class ExecProcessManagerTests
    ''' <summary>
    ''' The engine executable is looked for beside the test assembly, so the build must copy
    ''' CalraVexEngine.exe into the output folder.
    ''' </summary>
    Private Shared ReadOnly sEngine As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CalraVexEngine.exe")

    ''' <summary>
    ''' Builds a question whose id and arguments are given directly; the assertions below expect
    ''' each answer to be the sum of its arguments, e.g. (1, 0.5) gives 1.5.
    ''' </summary>
    Private Shared Function Question(ByVal nId As Integer, ParamArray vdArgs As Double()) As QuestionDTO
        Dim myQuestion As New QuestionDTO With {.nId = nId}
        myQuestion.Args.AddRange(vdArgs)
        Return myQuestion
    End Function

    ''' <summary>
    ''' Polls every 20 ms for up to 20 seconds, then evaluates the condition once more, so a
    ''' condition that turns true right at the deadline still passes; a condition with side effects
    ''' runs one extra time.
    ''' </summary>
    Private Shared Function WaitFor(ByVal bCondition As Func(Of Boolean)) As Boolean
        Dim dtEnd As DateTime = DateTime.Now.AddSeconds(20)
        Do Until bCondition() OrElse DateTime.Now > dtEnd
            Threading.Thread.Sleep(20)
        Loop
        Return bCondition()
    End Function

    <Fact>
    Public Sub QueueModeAnswersEveryQuestion()
        ' The two engines are queued before the execution thread starts, so every question is
        ' waiting when the engines begin to take work.
        Using myManager As New ExecProcessManager(1, Constants.EXECENVIRONMENTS.NULL, sEngine, "", 2, ExecProcessManager.ReturnModes.QUEUE)
            For nId As Integer = 1 To 5
                Assert.True(myManager.ArgumentsEnqueue(Question(nId, nId, 0.5)))
            Next
            myManager.StartExecutionThread()
            Dim myAnswers As New Dictionary(Of Integer, Double)
            ' Each poll dequeues at most one answer and stores it by id, so a repeated id would
            ' overwrite and the loop only ends once five distinct ids have come back.
            Assert.True(WaitFor(Function()
                                    Dim myAnswer As AnswerDTO = myManager.ArgumentsResultDequeue()
                                    If myAnswer IsNot Nothing Then myAnswers(myAnswer.nId) = myAnswer.dResult
                                    Return myAnswers.Count = 5
                                End Function))
            For nId As Integer = 1 To 5
                Assert.Equal(nId + 0.5, myAnswers(nId))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EventModeRaisesEachAnswerAndAllProcessed()
        ' In event mode answers arrive on another thread, which is why they go into a
        ' ConcurrentDictionary.
        Using myManager As New ExecProcessManager(2, Constants.EXECENVIRONMENTS.NULL, sEngine, "", 2, ExecProcessManager.ReturnModes.EVENT_)
            Dim myAnswers As New ConcurrentDictionary(Of Integer, Double)
            Dim bAllProcessed As Boolean = False
            AddHandler myManager.m_AnswerReceived, Sub(myAnswer) myAnswers(myAnswer.nId) = myAnswer.dResult
            ' The flag is set only if all three answers were already raised, so this test also
            ' checks that every answer event comes before the all-processed event.
            AddHandler myManager.m_AllArgsProcessed, Sub() bAllProcessed = myAnswers.Count = 3
            myManager.ArgumentsEnqueue(Question(1, 1, 2))
            myManager.ArgumentsEnqueue(Question(2, 3, 4))
            myManager.ArgumentsEnqueue(Question(3, -5))
            myManager.StartExecutionThread()
            Assert.True(WaitFor(Function() bAllProcessed))
            ' In event mode the answers are expected only through events, leaving the result queue
            ' empty.
            Assert.Equal(0, myManager.ArgumentsResultQueueCount())
            Assert.Equal(3.0, myAnswers(1))
            Assert.Equal(7.0, myAnswers(2))
            Assert.Equal(-5.0, myAnswers(3))
        End Using
    End Sub

    <Fact>
    Public Sub EnqueueRefusesBadQuestions()
        Using myManager As New ExecProcessManager(3, Constants.EXECENVIRONMENTS.NULL, sEngine, "", 1, ExecProcessManager.ReturnModes.QUEUE)
            ' Ids of zero or below, and a question without arguments, are expected to be refused,
            ' and nothing reaches the queue.
            Assert.False(myManager.ArgumentsEnqueue(Question(0, 1)))
            Assert.False(myManager.ArgumentsEnqueue(Question(-1, 1)))
            Assert.False(myManager.ArgumentsEnqueue(Question(1)))
            Assert.Equal(0, myManager.ArgumentsQueueCount())
        End Using
    End Sub

    <Fact>
    Public Sub StopSendsQuitToEveryEngine()
        ' No Using block here, because the engine processes must be captured before disposal and
        ' checked after it.
        Dim myManager As New ExecProcessManager(4, Constants.EXECENVIRONMENTS.NULL, sEngine, "", 2, ExecProcessManager.ReturnModes.QUEUE)
        myManager.StartExecutionThread()
        ' Engine processes appear only after the execution thread has started them, so the test
        ' waits until every slot has one.
        Assert.True(WaitFor(Function() myManager.ThreadDataList IsNot Nothing AndAlso
                                myManager.ThreadDataList.All(Function(x) x IsNot Nothing AndAlso x.Process IsNot Nothing)))
        Dim myProcesses As List(Of Diagnostics.Process) = myManager.ThreadDataList.Select(Function(x) x.Process).ToList()
        myManager.Dispose()
        ' Dispose is expected to leave the status STOPPED by the time it returns, and each engine
        ' must then exit by itself with code 0.
        Assert.Equal(ExecProcessManager.ExecutionThreadStatuses.STOPPED, myManager.ExecutionThreadStatus)
        For Each myProcess As Diagnostics.Process In myProcesses
            Assert.True(myProcess.WaitForExit(10000))
            Assert.Equal(0, myProcess.ExitCode)
        Next
    End Sub
End Class
