' Represents one selectable tool in the import/export tree. Switching it on may prompt the user
' when a tool of that name already exists, and the reply sets whether the name gets an "_imp"
' suffix. Each change of Active then calls a shared delegate that the window view model registers,
' so the OK button state is recomputed.
Imports OblanorUILib
Imports System.Windows

Public Class ImpExpToolItem
    Inherits VMBase

    Private m_Name As String
    ''' <summary>
    ''' Shared by all items, so only the most recently constructed window view model receives these
    ''' callbacks.
    ''' </summary>
    Friend Shared m_delEnableOkBtn As Action 'azione da eseguire alla variazione dell'attivazione delle voci

    Public Property Name() As String
        Get
            ' The suffix exists only in the exposed value; for example, a stored "Drill6" with
            ' ChangeName set reads back as "Drill6_imp".
            If m_ChangeName Then
                Return m_Name & "_imp"
            Else
                Return m_Name
            End If
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Private m_Active As Boolean
    Public Property Active() As Boolean
        Get
            Return m_Active
        End Get
        Set(ByVal value As Boolean)
            ' Choosing Yes activates the item and keeps its name. No shows a second message, then
            ' activates it with the suffixed name. Cancel or closing the box leaves it inactive.
            ' Items not already present activate without a prompt.
            If value Then
                'se già esiste nel DB
                If m_AlreadyExist Then
                    'chiedo cosa fare
                    Select Case MessageBox.Show(OblanorInterface.OblanorMsg(31164), "", MessageBoxButton.YesNoCancel)
                        Case MessageBoxResult.Yes
                            ChangeName = False
                            m_Active = True
                        Case MessageBoxResult.No
                            MessageBox.Show(OblanorInterface.OblanorMsg(31165), "", MessageBoxButton.OK)
                            ChangeName = True
                            m_Active = True
                        Case Else
                            m_Active = False
                    End Select
                    ' Raised because a cancelled prompt leaves the value different from what the
                    ' bound control just set.
                    NotifyPropertyChanged("Active")
                Else 'imposto il valore
                    m_Active = True
                End If
            Else
                ' Clearing the selection also drops any "_imp" suffix, so the next activation asks
                ' again.
                ChangeName = False
                m_Active = False
            End If
            If Not IsNothing(m_delEnableOkBtn) Then m_delEnableOkBtn.Invoke()
        End Set
    End Property

    Private m_AlreadyExist As Boolean 'già presente un utensile con tale nome
    Friend ReadOnly Property AlreadyExist() As Boolean
        Get
            Return m_AlreadyExist
        End Get
    End Property

    Private m_ChangeName As Boolean
    Friend Property ChangeName() As Boolean
        Get
            Return m_ChangeName
        End Get
        Set(ByVal value As Boolean)
            m_ChangeName = value
            ' Name is what changes visibly, so its notification is raised rather than one for
            ' ChangeName.
            NotifyPropertyChanged("Name")
        End Set
    End Property

    Public Sub New(ByVal Name As String, ByVal AlreadyExist As Boolean)
        m_Name = Name
        m_AlreadyExist = AlreadyExist
    End Sub

End Class
