' Runs two stand-in engines in QUEUE mode over the questions given on the command line, each a
' comma-separated list of numbers (e.g. "1,2,3" "4.5,5"), and prints each answer as it is dequeued.
Imports System.Globalization
Imports CalraVex
Imports CalraVex.Data

Module Program
    Sub Main(ByVal args As String())
        Dim sEngine As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CalraVexEngine.exe")
        Using myManager As New ExecProcessManager(1, Constants.EXECENVIRONMENTS.NULL, sEngine, "", 2, ExecProcessManager.ReturnModes.QUEUE)
            For i As Integer = 0 To args.Length - 1
                Dim myQuestion As New QuestionDTO With {.nId = i + 1}
                myQuestion.Args.AddRange(args(i).Split(","c).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)))
                myManager.ArgumentsEnqueue(myQuestion)
            Next
            myManager.StartExecutionThread()
            Dim nReceived As Integer = 0
            Do While nReceived < args.Length
                Dim myAnswer As AnswerDTO = myManager.ArgumentsResultDequeue()
                If myAnswer Is Nothing Then
                    Threading.Thread.Sleep(50)
                Else
                    Console.WriteLine("question {0}: {1}", myAnswer.nId, myAnswer.dResult.ToString(CultureInfo.InvariantCulture))
                    nReceived += 1
                End If
            Loop
            myManager.StopExecutionThread()
        End Using
    End Sub
End Module
