' View model for one note row in a tool or machining editor, shown as free text, a string list or
' a keyed combo. Setting Value marks the row modified and reports it to the current machining, or
' else to the selected tool. The remove command instead tries the tool first. Choosing a list
' entry reports only to the selected tool. Owners are looked up on every call through the shared
' LibMap references and MachiningTreeViewItem statics, so those must be set before the row is
' edited.
Imports OblanorUILib

Public Class NoteListBoxItem
    Inherits VMBase

    Friend m_Id As Integer
    Friend m_Type As String
    Friend m_Description As String
    ''' <summary>
    ''' Public field; writing it directly skips the change notification that the property raises.
    ''' </summary>
    Public m_IsModifiedValue As Boolean = False
    Friend m_Value As String
    ''' <summary>
    ''' Filled only by the string-list constructor; the other constructors leave it as an empty
    ''' collection.
    ''' </summary>
    Friend m_ListValue As New ObjectModel.ObservableCollection(Of String)
    Friend m_SelListValue As String
    Friend m_SelTypeValue As Integer = 0
    Friend m_ListKeyValue As New ObjectModel.ObservableCollection(Of ComboParameter)
    Friend m_SelKeyValue As ComboParameter

    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal value As Integer)
            m_Id = value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return m_Type
        End Get
        Set(ByVal value As String)
            m_Type = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property

    Public Property IsModifiedValue() As Boolean
        Get
            Return m_IsModifiedValue
        End Get
        Set(ByVal value As Boolean)
            m_IsModifiedValue = value
            NotifyPropertyChanged("IsModifiedValue")
        End Set
    End Property

    Public Property Value() As String
        Get
            Return m_Value
        End Get
        Set(ByVal value As String)
            m_IsModifiedValue = True
            NotifyPropertyChanged("IsModifiedValue")
            m_Value = value
            ' The tool is fetched up front but is only reached below when no machining is found.
            Dim refTool = If(Not IsNothing(LibMap.refToolDbWindowVM), LibMap.refToolDbWindowVM.SelTool, Nothing)
            Dim refMachTree As MachiningTreeViewItem = Nothing

            ' The machining window's selection comes first, then the item that the window's
            ' m_delGetSelectedMachining returns, else the shared sh_SelMach. The tool is told only
            ' when none gives a machining.
            If Not IsNothing(LibMap.refMachiningDbWindowVM) AndAlso Not IsNothing(LibMap.refMachiningDbWindowVM.SelMachining) Then
                refMachTree = LibMap.refMachiningDbWindowVM.SelMachining
            Else
                ' The delegate is optional: when it is unset or returns Nothing, the shared
                ' sh_SelMach is used.
                refMachTree = If(MachiningTreeViewItem.m_delGetSelectedMachining?.Invoke(), MachiningTreeViewItem.sh_SelMach)
            End If

            If Not IsNothing(refMachTree) Then
                refMachTree.IsModifiedNote(Me)
            ElseIf Not IsNothing(refTool) Then
                refTool.IsModifiedNote(Me)
            End If
        End Set
    End Property

    Public Property ListValue() As ObjectModel.ObservableCollection(Of String)
        Get
            Return m_ListValue
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of String))
            m_ListValue = value
            NotifyPropertyChanged("ListValue")
        End Set
    End Property
    Public Property SelListValue() As String
        Get
            Return m_SelListValue
        End Get
        Set(ByVal value As String)
            m_SelListValue = value
            ' Unlike Value, a list choice is reported only to the selected tool, and it is stored
            ' before the tool is told.
            Dim refTool = If(Not IsNothing(LibMap.refToolDbWindowVM), LibMap.refToolDbWindowVM.SelTool, Nothing)
            If Not IsNothing(refTool) Then
                refTool.SelNoteListValue(Me)
            End If
            NotifyPropertyChanged("SelListValue")
        End Set
    End Property

    ''' <summary>
    ''' The setter raises no change notification, so bound views won't see later writes.
    ''' </summary>
    Public Property SelTypeValue() As Integer
        Get
            Return m_SelTypeValue
        End Get
        Set(ByVal value As Integer)
            m_SelTypeValue = value
        End Set
    End Property

    'Campo ComboParameter
    Public Property ListKeyValue() As ObjectModel.ObservableCollection(Of ComboParameter)
        Get
            Return m_ListKeyValue
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of ComboParameter))
            m_ListKeyValue = value
            NotifyPropertyChanged("ListKeyValue")
        End Set
    End Property
    Public Property SelKeyValue() As ComboParameter
        Get
            Return m_SelKeyValue
        End Get
        Set(ByVal value As ComboParameter)
            m_SelKeyValue = value
            NotifyPropertyChanged("SelKeyValue")
        End Set
    End Property

    ''' <summary>
    ''' Text-valued row. Fields are set directly rather than through the Value setter, so the row
    ''' starts unmodified and no owner is told.
    ''' </summary>
    Public Sub New(ByVal Id As Integer, ByVal Type As String, ByVal Description As String, ByVal Value As String)
        Dim intDesc As Integer = -1
        m_Id = Id
        m_Type = Type
        ' A numeric Description is read as a message id and replaced by its text. For example
        ' "120" becomes OblanorMsg(120).
        m_Description = If(Integer.TryParse(Description, intDesc), OblanorInterface.OblanorMsg(intDesc), Description)
        m_Value = Value
    End Sub

    ''' <summary>
    ''' List-valued row. The caller's collection is kept by reference and m_Value stays Nothing.
    ''' </summary>
    Public Sub New(ByVal Id As Integer, ByVal Type As String, ByVal Description As String, ByVal ListValue As ObjectModel.ObservableCollection(Of String))
        Dim intDesc As Integer = -1
        m_Id = Id
        m_Type = Type
        m_Description = If(Integer.TryParse(Description, intDesc), OblanorInterface.OblanorMsg(intDesc), Description)
        m_ListValue = ListValue
    End Sub
    'Costruttore con ComboParameter
    Public Sub New(ByVal Id As Integer, ByVal Type As String, ByVal Description As String, ByVal ListKeyValue As ObjectModel.ObservableCollection(Of ComboParameter))
        Dim intDesc As Integer = -1
        Dim res As Integer = -1
        m_Id = Id
        m_Type = Type
        m_Description = If(Integer.TryParse(Description, intDesc), OblanorInterface.OblanorMsg(intDesc), Description)
        ' Each entry's KeyValue is rewritten inside the caller's own objects: "5" becomes
        ' OblanorMsg(5), and non-numeric text passes through unchanged.
        For Each param In ListKeyValue
            param.KeyValue = If(Integer.TryParse(param.KeyValue, res), OblanorInterface.OblanorMsg(res), param.KeyValue)
        Next
        m_ListKeyValue = ListKeyValue
        ' In a new object m_SelKeyValue is still Nothing here, so the first entry becomes the
        ' selection; an empty list makes Item(0) throw.
        If IsNothing(m_SelKeyValue) Then
            m_SelKeyValue = m_ListKeyValue.Item(0)
        End If
    End Sub


    Private m_cmdRemoveNoteItem As System.Windows.Input.ICommand

    Public ReadOnly Property RemoveItemNoteCommand() As System.Windows.Input.ICommand
        Get
            ' The command is created on first read and reused afterwards.
            If m_cmdRemoveNoteItem Is Nothing Then
                m_cmdRemoveNoteItem = New Command(AddressOf RemoveItemNote)
            End If
            Return m_cmdRemoveNoteItem
        End Get
    End Property

    ''' <summary>
    ''' Machining lookup matches the Value setter, but the priority is reversed: a selected tool
    ''' wins. A machining is used only when it is an OPERATION or MACH_DB node; any other node type
    ''' removes nothing.
    ''' </summary>
    Public Sub RemoveItemNote(ByVal param As Object)

        Dim refTool = If(Not IsNothing(LibMap.refToolDbWindowVM), LibMap.refToolDbWindowVM.SelTool, Nothing)
        Dim refMachTree As MachiningTreeViewItem = Nothing

        If Not IsNothing(LibMap.refMachiningDbWindowVM) AndAlso Not IsNothing(LibMap.refMachiningDbWindowVM.SelMachining) Then
            refMachTree = LibMap.refMachiningDbWindowVM.SelMachining
        Else
            refMachTree = If(MachiningTreeViewItem.m_delGetSelectedMachining?.Invoke(), MachiningTreeViewItem.sh_SelMach)
        End If

        If Not IsNothing(refTool) Then
            refTool.RemoveNote(Me)
        ElseIf Not IsNothing(refMachTree) AndAlso refMachTree.m_CurrMachTreeViewItemType = MachiningTreeViewItem.MachTreeViewItemType.OPERATION Then
            refMachTree.RemoveNote(Me)
        ElseIf Not IsNothing(refMachTree) AndAlso refMachTree.m_CurrMachTreeViewItemType = MachiningTreeViewItem.MachTreeViewItemType.MACH_DB Then
            refMachTree.RemoveNote(Me)
        End If
    End Sub


End Class
