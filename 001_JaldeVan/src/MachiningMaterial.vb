' Holds a material's minimum and maximum thickness as strings and calls a supplied action whenever
' either one changes through its public setter, so the system notes stay in step with the values.
' The Friend Set methods write the same fields without making that call.
Imports OblanorUILib

Public Class MachiningMaterial
    Inherits Material

#Region "Variables"
    Friend m_refSetSystemNotes As Action   ' puntatore alla funzione di selezione note di sistema
    Private m_MinThickness As String = "0"
    Private m_MaxThickness As String = "0"
#End Region

#Region "Properties"
    Public Property MinThickness() As String
        Get
            Return m_MinThickness
        End Get
        Set(ByVal value As String)
            m_MinThickness = value

            'Aggiornamento note di sistema
            m_refSetSystemNotes.Invoke()
        End Set
    End Property

    ''' <summary>
    ''' Writes the field without calling the system notes action, unlike the MinThickness setter.
    ''' </summary>
    Friend Sub SetMinThickness(ByVal value As String)
        m_MinThickness = value
    End Sub

    Public Property MaxThickness() As String
        Get
            Return m_MaxThickness
        End Get
        Set(ByVal value As String)
            ' For a sub-material, the new value is parsed and compared with the largest Thickness
            ' in that sub-material's parameter list. nId and nSubId are 1-based, which is why one
            ' is subtracted from each. For example, with thicknesses 5 and 10, dMax becomes 10, so
            ' 12 is ignored and 8 is stored.
            If (nSubId > 0) Then
                Dim dSelected As Double = 0
                Dim dMax As Double = 0
                Dim dValue As Double = 0
                StringConversion.StringToLen(value, dSelected)

                For Each param As WjParam In CurrentMachine.WjMaterialList(nId - 1).SubMaterialList(nSubId - 1).ParamList
                    StringConversion.StringToLen(param.Thickness, dValue)
                    If dValue > dMax Then
                        dMax = dValue
                    End If
                Next

                If dSelected > dMax Then
                    ' A rejected value leaves the field unchanged and skips the notes action.
                    ' Because dMax starts at 0, an empty parameter list rejects any positive
                    ' value.
                    Return
                End If
            End If

            m_MaxThickness = value

            'Aggiornamento note di sistema
            m_refSetSystemNotes.Invoke()
        End Set
    End Property

    Friend Sub SetMaxThickness(ByVal value As String)
        m_MaxThickness = value
    End Sub
#End Region

#Region "Methods"
    Public Sub New(ByVal nId As Integer, ByVal sName As String, ByVal refSetSystemNotes As Action)
        MyBase.New(nId, sName)

        'Setup funzioni
        m_refSetSystemNotes = refSetSystemNotes
    End Sub

    Public Sub New(ByVal nId As Integer, ByVal sName As String, ByVal nSubId As Integer, ByVal refSetSystemNotes As Action)
        MyBase.New(nId, sName, nSubId)

        'Setup funzioni
        m_refSetSystemNotes = refSetSystemNotes
    End Sub
#End Region

End Class
