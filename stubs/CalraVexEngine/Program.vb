' Stand-in for the calculation engine that ExecProcessManager runs (the real engine is an outside
' program, not in this repository). It speaks the manager's protocol: argv(0) is the group id and
' slot index joined as text, argv(1) the configured argument string; each stdin line is
' #8477271#<question JSON>#8477271#, answered on stdout by #8376261#<answer JSON>#8376261#;
' the line "quit" ends it. The result is the sum of the question's Args.
Imports CalraVex.Data
Imports Newtonsoft.Json

Module Program
    Private Const QUESTION_MARK As String = "#8477271#"
    Private Const ANSWER_MARK As String = "#8376261#"

    Function Main(ByVal args As String()) As Integer
        Do
            Dim sLine As String = Console.In.ReadLine()
            If sLine Is Nothing OrElse sLine = "quit" Then Exit Do
            If Not (sLine.StartsWith(QUESTION_MARK) AndAlso sLine.EndsWith(QUESTION_MARK) AndAlso sLine.Length >= 18) Then Continue Do
            Dim myQuestion As QuestionDTO = JsonConvert.DeserializeObject(Of QuestionDTO)(sLine.Substring(9, sLine.Length - 18))
            Dim myAnswer As New AnswerDTO With {.nThreadIndex = myQuestion.nThreadIndex, .nId = myQuestion.nId, .dResult = myQuestion.Args.Sum()}
            Console.Out.WriteLine(ANSWER_MARK & JsonConvert.SerializeObject(myAnswer) & ANSWER_MARK)
            Console.Out.Flush()
        Loop
        Return 0
    End Function
End Module
