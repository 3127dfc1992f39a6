' Models one importable machining item whose activation is checked against an existing item of the
' same name. Setting Active to True on an item flagged as existing asks the user to overwrite,
' rename or cancel, and renaming appends "_imp" to the displayed Name. After every Active
' assignment the shared delegate is invoked so an owning window can re-check its OK button.
Imports System.Windows

Public Class ImpExpMachiningItem
    Inherits VMBase

    ''' <summary>
    ''' One delegate shared by all instances, set by the owner and invoked at the end of every
    ''' Active setter.
    ''' </summary>
    Friend Shared m_delEnableOkBtn As Action

    Private m_Name As String
    Private m_Active As Boolean
    Private m_AlreadyExist As Boolean
    Private m_ChangeName As Boolean

#Region " Properties "

    Public Property Name As String
        Get
            ' Only the exposed name carries the suffix, for example "Drill" is read as
            ' "Drill_imp", while m_Name keeps the original text.
            If m_ChangeName Then
                Return m_Name & "_imp"
            Else
                Return m_Name
            End If
        End Get
        Set(ByVal Name As String)
            m_Name = Name
        End Set
    End Property

    Public Property Active As Boolean
        Get
            Return m_Active
        End Get
        Set(ByVal Active As Boolean)
            If Active = True Then
                If m_AlreadyExist Then
                    ' Yes keeps the original name, No shows a second message and switches to the
                    ' suffixed name, and any other result leaves the item inactive.
                    Select Case MessageBox.Show(OblanorUILib.OblanorInterface.OblanorMsg(31453), "", MessageBoxButton.YesNoCancel)
                        ' SI
                        Case MessageBoxResult.Yes
                            ChangeName = False
                            m_Active = True

                            ' NO
                        Case MessageBoxResult.No
                            MessageBox.Show(OblanorUILib.OblanorInterface.OblanorMsg(31454), "", MessageBoxButton.OK)
                            ChangeName = True
                            m_Active = True

                            ' ESCI
                        Case Else
                            m_Active = False
                    End Select
                    ' Makes bindings re-read Active, whose stored value can differ from the
                    ' requested True after a cancelled prompt.
                    NotifyPropertyChanged("Active")
                Else
                    m_Active = True
                End If
            Else
                ' Deactivating always drops the "_imp" suffix so a later activation starts from
                ' the original name.
                ChangeName = False
                m_Active = False
            End If

            If Not IsNothing(m_delEnableOkBtn) Then
                m_delEnableOkBtn()
            End If
        End Set
    End Property

    Friend ReadOnly Property AlreadyExist As Boolean
        Get
            Return m_AlreadyExist
        End Get
    End Property

    Friend Property ChangeName As Boolean
        Get
            Return m_ChangeName
        End Get
        Set(value As Boolean)
            m_ChangeName = value
            ' Name is raised because its getter depends on this flag.
            NotifyPropertyChanged("Name")
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New(ByVal Name As String, ByVal AlreadyExist As Boolean)
        m_Name = Name
        m_AlreadyExist = AlreadyExist
    End Sub

#End Region

End Class
