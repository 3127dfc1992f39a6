Imports Newtonsoft.Json

Namespace Data
    ''' <summary>
    ''' Ambiente di esecuzione del gruppo di motori, memorizzato dal manager.
    ''' </summary>
    Public Class Constants
        Public Enum EXECENVIRONMENTS
            [NULL] = 0
        End Enum
    End Class

    ''' <summary>
    ''' Una richiesta per il motore. Viene scritta al motore come una riga di JSON (sProcessArgs),
    ''' che porta con se l'indice dello slot, da restituire nella risposta.
    ''' </summary>
    Public Class QuestionDTO
        Public Property nId As Integer
        Public Property Args As New List(Of Double)
        Public Property nThreadIndex As Integer

        Public Sub SetThreadIndex(ByVal nValue As Integer)
            nThreadIndex = nValue
        End Sub

        <JsonIgnore>
        Public ReadOnly Property sProcessArgs As String
            Get
                Return JsonConvert.SerializeObject(Me)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' La risposta del motore, letta dalla sua riga di JSON.
    ''' </summary>
    Public Class AnswerDTO
        Public Property nThreadIndex As Integer
        Public Property nId As Integer
        Public Property dResult As Double
    End Class

    ''' <summary>
    ''' I conteggi inviati con l'evento m_Statistics.
    ''' </summary>
    Public Class Statistics
        Private m_nRunningProcesses As Integer
        Private m_nCalculatingProcesses As Integer
        Private m_nLastMinAnswers As Integer
        Private m_nLast5MinAnswers As Integer
        Private m_nTotalAnswers As Integer
        Private m_nQuestionInQueue As Integer

        Public Sub New(ByVal nRunningProcesses As Integer, ByVal nCalculatingProcesses As Integer, ByVal nLastMinAnswers As Integer,
                       ByVal nLast5MinAnswers As Integer, ByVal nTotalAnswers As Integer, ByVal nQuestionInQueue As Integer)
            m_nRunningProcesses = nRunningProcesses
            m_nCalculatingProcesses = nCalculatingProcesses
            m_nLastMinAnswers = nLastMinAnswers
            m_nLast5MinAnswers = nLast5MinAnswers
            m_nTotalAnswers = nTotalAnswers
            m_nQuestionInQueue = nQuestionInQueue
        End Sub

        ReadOnly Property nRunningProcesses() As Integer
            Get
                Return m_nRunningProcesses
            End Get
        End Property
        ReadOnly Property nCalculatingProcesses() As Integer
            Get
                Return m_nCalculatingProcesses
            End Get
        End Property
        ReadOnly Property nLastMinAnswers() As Integer
            Get
                Return m_nLastMinAnswers
            End Get
        End Property
        ReadOnly Property nLast5MinAnswers() As Integer
            Get
                Return m_nLast5MinAnswers
            End Get
        End Property
        ReadOnly Property nTotalAnswers() As Integer
            Get
                Return m_nTotalAnswers
            End Get
        End Property
        ReadOnly Property nQuestionInQueue() As Integer
            Get
                Return m_nQuestionInQueue
            End Get
        End Property
    End Class
End Namespace
