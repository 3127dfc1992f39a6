' Backs one button of a message box: each instance holds a button kind, a caption looked up by a
' numeric message id, and a default flag. A click runs Command through a lazily created ICommand,
' which maps the kind to a MessageBoxResult and asks the shared owner view model to close its
' window with it. SetOwner must be called before any button is invoked, and since Owner is shared,
' every button reports to the owner set last.
Imports System.Windows

Public Class OblanorMsgBoxButton
	Inherits VMBase


	Public Enum Types
		OK = 1
		CANCEL = 2
		YES = 3
		NO = 4
	End Enum

	''' <summary>
	''' Shared by all instances and used by Command without a check, so clicking before SetOwner
	''' fails on Nothing.
	''' </summary>
	Private Shared Owner As OblanorMessageBoxVM
	Private m_Type As OblanorMsgBoxButton.Types
	Private m_sMessage As String
	Private m_bIsDefault As Boolean = False

	''--------------------------------------------------------------------
	Public ReadOnly Property Type() As OblanorMsgBoxButton.Types
		Get
			Return m_Type
		End Get
	End Property

	Public ReadOnly Property sMessage() As String
		Get
			Return m_sMessage
		End Get
	End Property

	Public ReadOnly Property bIsDefault() As Boolean
		Get
			Return m_bIsDefault
		End Get
	End Property

	Friend Sub SetIsDefault(ByVal bValue As Boolean)
		m_bIsDefault = bValue
	End Sub

	''--------------------------------------------------------------------
	Public Sub New(ByVal Type As OblanorMsgBoxButton.Types)
		MyBase.New()
		m_Type = Type
		' A value outside the four enum members leaves the caption Nothing.
		Select Case m_Type
			Case OblanorMsgBoxButton.Types.OK
				m_sMessage = OblanorUILib.OblanorInterface.OblanorMsg(35001)
			Case OblanorMsgBoxButton.Types.CANCEL
				m_sMessage = OblanorUILib.OblanorInterface.OblanorMsg(35002)
			Case OblanorMsgBoxButton.Types.YES
				m_sMessage = OblanorUILib.OblanorInterface.OblanorMsg(35003)
			Case OblanorMsgBoxButton.Types.NO
				m_sMessage = OblanorUILib.OblanorInterface.OblanorMsg(35004)
		End Select
	End Sub

	Public Sub New(ByVal Type As OblanorMsgBoxButton.Types, ByVal bIsDefault As Boolean)
		Me.New(Type)
		' The chained constructor sets the caption first; this then overrides the False
		' initializer.
		m_bIsDefault = bIsDefault
	End Sub


	Friend Shared Sub SetOwner(ByVal value As OblanorMessageBoxVM)
		Owner = value
	End Sub

	''--------------------------------------------------------------------
	Private m_cmdCommand As System.Windows.Input.ICommand

	Public ReadOnly Property Command_Command() As System.Windows.Input.ICommand
		Get
			' Built on first read and reused, so every binding gets the same command object.
			If m_cmdCommand Is Nothing Then m_cmdCommand = New Command(AddressOf Command)
			Return m_cmdCommand
		End Get
	End Property

	Public Sub Command()
		' Each kind closes with the MessageBoxResult of the same name; any other value does
		' nothing.
		Select Case m_Type
			Case OblanorMsgBoxButton.Types.OK
				Owner.CloseWindow(MessageBoxResult.OK)
			Case OblanorMsgBoxButton.Types.CANCEL
				Owner.CloseWindow(MessageBoxResult.Cancel)
			Case OblanorMsgBoxButton.Types.YES
				Owner.CloseWindow(MessageBoxResult.Yes)
			Case OblanorMsgBoxButton.Types.NO
				Owner.CloseWindow(MessageBoxResult.No)
		End Select
	End Sub

End Class
