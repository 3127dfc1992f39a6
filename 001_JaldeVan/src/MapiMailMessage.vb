' Builds a mail message from a subject, a body, recipients and attachment paths, and hands it to
' the Simple MAPI function MAPISendMail in MAPI32.DLL. ShowDialog runs _ShowMail on the calling
' thread. Recipients are marshalled into unmanaged memory through RecipientCollection's disposable
' interop wrapper, and attachment paths go into one block of MapiFileDescriptor records. Both
' blocks are released after the call returns. The result code is kept in the shared m_ErrorCode,
' and a non-zero code is turned into text by _LogErrorMapi and written to the application log.
#Region "Using directives"
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
#End Region

Public Class MapiMailMessage
    ''' <summary>
    ''' Shared by all instances, so it holds the code of whichever message was sent last.
    ''' </summary>
    Public Shared m_ErrorCode As Integer

#Region "Fields"

    Private _subject As String
    Private _body As String
    Private _recipientCollection As RecipientCollection
    ''' <summary>
    ''' Attachment paths. Each item is read back with TryCast to String, so an entry that is not a
    ''' string gives a Nothing path.
    ''' </summary>
    Private _files As ArrayList
    ''' <summary>
    ''' Created unsignalled and set by _ShowMail once the message data is in place, before
    ''' MAPISendMail is called.
    ''' </summary>
    Private _manualResetEvent As ManualResetEvent

#End Region

#Region "Constructors"

    ''' <summary>
    '''   Creates a new empty instance of the MapiMailMessage class.
    ''' </summary>
    Public Sub New()
        ' The collections are created here and no setter replaces them, so Recipients and Files
        ' can be filled directly without a null check.
        _files = New ArrayList()
        _recipientCollection = New RecipientCollection()
        _manualResetEvent = New ManualResetEvent(False)
    End Sub


    ''' <summary>
    '''   Creates a new instance of the MapiMailMessage class with
    '''   the specified subject.
    ''' </summary>
    ''' <param name="subject">
    '''   The subject of the mail message.
    ''' </param>
    Public Sub New(subject As String)
        ' Chains to the parameterless constructor so the collections and the event exist before
        ' the subject is stored.
        Me.New()
        _subject = subject
    End Sub

    ''' <summary>
    '''   Creates a new instance of the MapiMailMessage class with
    '''   the specified subject and body.
    ''' </summary>
    ''' <param name="subject">
    '''   The subject of the mail message.
    ''' </param>
    ''' <param name="body">
    '''   The body of the mail message.
    ''' </param>
    Public Sub New(subject As String, body As String)
        Me.New()
        _subject = subject
        _body = body
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    '''   Gets or sets the subject line for this mail message.
    ''' </summary>
    Public Property Subject As String
        Get
            Return _subject
        End Get
        Set(value As String)
            _subject = value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets the body for this mail message.
    ''' </summary>
    Public Property Body As String
        Get
            Return _body
        End Get
        Set(value As String)
            _body = value
        End Set
    End Property

    ''' <summary>
    '''   Gets the recipients for this mail message.
    ''' </summary>
    ''' <value>
    '''   A RecipientCollection object containing the recipients of this
    '''   mail message.
    ''' </value>
    Public ReadOnly Property Recipients As RecipientCollection
        Get
            Return _recipientCollection
        End Get
    End Property

    ''' <summary>
    '''   Gets the files to be attached to this mail message.
    ''' </summary>
    Public ReadOnly Property Files As ArrayList
        Get
            Return _files
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Blocks the caller until MAPISendMail returns. Failures are not thrown; they are recorded in
    ''' m_ErrorCode and logged.
    ''' </summary>
    Public Sub ShowDialog()
        _ShowMail()
    End Sub

    ''' <summary>
    ''' Builds the unmanaged message and sends it. The attachment block is freed in Finally even if
    ''' the call throws, and the recipient block is freed when the Using ends.
    ''' </summary>
    Private Sub _ShowMail(ignore As Object)
        ' Create and populate the MapiMessage object.
        Dim message = New MAPIHelperInterop.MapiMessage()

        ' The wrapper owns the recipient array, and its Handle must stay valid until MAPISendMail
        ' returns, so all the sending work sits inside this Using.
        Using interopRecipientCollection = _recipientCollection.GetInteropRepresentation()
            message.Subject = _subject
            message.NoteText = _body
            message.Recipients = interopRecipientCollection.Handle
            ' RecipientCount must match the number of records behind Handle. Both come from the
            ' same collection count, and with zero recipients Handle is IntPtr.Zero.
            message.RecipientCount = _recipientCollection.Count
            If _files.Count > 0 Then
                ' _AllocAttachments sets FileCount through ByRef. With more than 100 paths it
                ' returns IntPtr.Zero and leaves FileCount at 0, so the mail is sent without
                ' attachments.
                message.Files = _AllocAttachments(message.FileCount)
            End If

            _manualResetEvent.Set()

            ' Send the mail with the Simple Mail API call.
            Dim errorCode As Integer
            Try
                ' Flag 8 is the Simple MAPI MAPI_DIALOG flag, so the mail client shows its compose
                ' window, and the call returns when the user sends or cancels. No session or
                ' parent window handle is passed.
                errorCode = MAPIHelperInterop.MAPISendMail(IntPtr.Zero, IntPtr.Zero, message, 8, 0)
            Finally
                If _files.Count > 0 Then
                    ' Relies on FileCount matching the number of records written, because each
                    ' record's strings are destroyed by stepping through the block.
                    _DeallocFiles(message)
                End If
            End Try

            ' Written on every send, zero included, so a successful send replaces an earlier error
            ' code.
            m_ErrorCode = errorCode

            ' Any code outside the enum still produces a log line, with an empty description and
            ' the number.
            If errorCode <> 0 Then OblanorUILib.OblanorInterface.OblanorOutLog(_LogErrorMapi(CType(errorCode, MAPIError)))
        End Using
    End Sub

    Private Sub _DeallocFiles(message As MAPIHelperInterop.MapiMessage)
        ' Uses the same stride as _AllocAttachments. With record size S and 3 files,
        ' DestroyStructure runs at p, p+S and p+2S to free each record's marshalled path and name
        ' strings, and then the whole block is freed.
        If message.Files <> IntPtr.Zero Then
            Dim fileDescType As Type = GetType(MapiFileDescriptor)
            Dim fileDescSize As Integer = Marshal.SizeOf(fileDescType)

            Dim ptr As IntPtr = message.Files

            For i = 0 To message.FileCount - 1
                Marshal.DestroyStructure(ptr, fileDescType)
                ptr += fileDescSize
            Next

            Marshal.FreeHGlobal(message.Files)
        End If
    End Sub

    Private Function _AllocAttachments(ByRef fileCount As Integer) As IntPtr
        ' Reset first so that every early return leaves FileCount at 0, which matches Files
        ' staying IntPtr.Zero.
        fileCount = 0

        If _files Is Nothing Then
            Return IntPtr.Zero
        End If

        Dim fileCountTemp As Integer = _files.Count

        ' No paths, or more than 100, gives no block at all. For example, 101 paths send no
        ' attachment, not the first 100.
        If fileCountTemp <= 0 OrElse fileCountTemp > 100 Then
            Return IntPtr.Zero
        End If

        Dim fileDescSize As Integer = Marshal.SizeOf(GetType(MapiFileDescriptor))
        ' One contiguous block of count times record size. With record size S, record i starts at
        ' p + i·S.
        Dim p As IntPtr = Marshal.AllocHGlobal(fileCountTemp * fileDescSize)

        Dim mapiFileDesc As MapiFileDescriptor = New MapiFileDescriptor()
        ' Simple MAPI reads -1 as not placing the attachment at a position inside the body text.
        mapiFileDesc.position = -1

        Dim pWalk As IntPtr = p

        For i = 0 To fileCountTemp - 1
            Dim filePath As String = TryCast(_files(i), String)
            ' MAPI shows only the file name to the user and reads the file from the full path. For
            ' example, a path ending in a.pdf is shown as a.pdf.
            Dim name As String = Path.GetFileName(filePath)
            mapiFileDesc.name = name
            mapiFileDesc.path = filePath
            ' The same descriptor object is reused for every record. False is passed because the
            ' target memory is new and holds no earlier strings to free.
            Marshal.StructureToPtr(mapiFileDesc, pWalk, False)
            pWalk += fileDescSize
        Next
        fileCount = fileCountTemp
        Return p
    End Function

    ''' <summary>
    ''' Parameterless entry point used by ShowDialog.
    ''' </summary>
    Private Sub _ShowMail()
        _ShowMail(Nothing)
    End Sub

#Region "Interop"

    ''' <summary>
    ''' Numbers follow the Simple MAPI return codes, and each unassigned member counts on from the
    ''' one before it. MAPI_E_TOO_MANY_FILES is 9, MAPI_E_NOT_SUPPORTED is 26, and no member has the
    ''' value 7.
    ''' </summary>
    Public Enum MAPIError
        MAPI_USER_ABORT = 1
        MAPI_E_FAILURE
        MAPI_E_LOGIN_FAILURE
        MAPI_E_DISK_FULL
        MAPI_E_INSUFFICIENT_MEMORY
        MAPI_E_BLK_TOO_SMALL
        MAPI_E_TOO_MANY_SESSIONS = 8
        MAPI_E_TOO_MANY_FILES
        MAPI_E_TOO_MANY_RECIPIENTS
        MAPI_E_ATTACHMENT_NOT_FOUND
        MAPI_E_ATTACHMENT_OPEN_FAILURE
        MAPI_E_ATTACHMENT_WRITE_FAILURE
        MAPI_E_UNKNOWN_RECIPIENT
        MAPI_E_BAD_RECIPTYPE
        MAPI_E_NO_MESSAGES
        MAPI_E_INVALID_MESSAGE
        MAPI_E_TEXT_TOO_LARGE
        MAPI_E_INVALID_SESSION
        MAPI_E_TYPE_NOT_SUPPORTED
        MAPI_E_AMBIGUOUS_RECIPIENT
        MAPI_E_MESSAGE_IN_USE
        MAPI_E_NETWORK_FAILURE
        MAPI_E_INVALID_EDITFIELDS
        MAPI_E_INVALID_RECIPS
        MAPI_E_NOT_SUPPORTED
        MAPI_E_NO_LIBRARY = 999
        MAPI_E_INVALID_PARAMETER = 998
    End Enum

    ''' <summary> Tipo di destinatario </summary>
    Public Enum RecipientType
        ''' <summary>
        ''' Copied unchanged into MapiRecipDesc.RecipientClass, so these values must stay 1, 2 and
        ''' 3.
        ''' </summary>
        [To] = 1
        CC = 2
        BCC = 3
    End Enum

    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order, as the native file descriptor
    ''' expects. The string fields marshal as pointers to unmanaged ANSI copies, which
    ''' DestroyStructure frees later.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Private Class MapiFileDescriptor

        Public Sub New()
            reserved = 0
            flags = 0
            position = 0
            path = Nothing
            name = Nothing
            type = IntPtr.Zero
        End Sub

        Public reserved As Integer
        Public flags As Integer
        Public position As Integer
        Public path As String
        Public name As String
        Public type As IntPtr
    End Class

    ''' <summary>
    ''' The private constructor prevents instances; the class only groups the native declarations
    ''' and the record classes they take.
    ''' </summary>
    Friend Class MAPIHelperInterop

        Public Const MAPI_LOGON_UI As Integer = &H1

        <DllImport("MAPI32.DLL", CharSet:=CharSet.Ansi)> _
        Public Shared Function MAPILogon(hwnd As IntPtr, prf As String, pw As String, flg As Integer, rsv As Integer, ByRef sess As IntPtr) As Integer
        End Function

        ''' <summary>
        ''' No CharSet is given, so the strings in MapiMessage marshal as ANSI. A class instance
        ''' passed ByVal marshals as a pointer to its fields.
        ''' </summary>
        <DllImport("MAPI32.DLL")> _
        Public Shared Function MAPISendMail(session As IntPtr, hwnd As IntPtr, message As MapiMessage, flg As Integer, rsv As Integer) As Integer
        End Function

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Field order mirrors the native message record. The string fields left as Nothing marshal
        ''' as null pointers.
        ''' </summary>
        <StructLayoutAttribute(LayoutKind.Sequential)> _
        Public Class MapiMessage

            Public Sub New()
                Reserved = 0
                Subject = Nothing
                NoteText = Nothing
                MessageType = Nothing
                DateReceived = Nothing
                ConversationID = Nothing
                Flags = 0
                Originator = IntPtr.Zero
                RecipientCount = 0
                Recipients = IntPtr.Zero
                FileCount = 0
                Files = IntPtr.Zero
            End Sub

            Public Reserved As Integer
            Public Subject As String
            Public NoteText As String
            Public MessageType As String
            Public DateReceived As String
            Public ConversationID As String
            Public Flags As Integer
            Public Originator As IntPtr
            Public RecipientCount As Integer
            Public Recipients As IntPtr
            Public FileCount As Integer
            Public Files As IntPtr
        End Class

        ''' <summary>
        ''' Filled by Recipient.GetInteropRepresentation. eIDSize and EntryID stay 0 and
        ''' IntPtr.Zero, so no entry identifier is supplied.
        ''' </summary>
        <StructLayoutAttribute(LayoutKind.Sequential)> _
        Public Class MapiRecipDesc

            Public Sub New()
                Reserved = 0
                RecipientClass = 0
                Name = Nothing
                Address = Nothing
                eIDSize = 0
                EntryID = IntPtr.Zero
            End Sub

            Public Reserved As Integer
            Public RecipientClass As Integer
            Public Name As String
            Public Address As String
            Public eIDSize As Integer
            Public EntryID As IntPtr
        End Class
    End Class

#End Region

    ''' <summary>
    ''' Maps a code to text and always appends the number. Code 11 gives "Error sending MAPI Email.
    ''' Error: MAPI Attachment not found. (code = 11).", while an unlisted value such as 7 leaves
    ''' the description empty.
    ''' </summary>
    Friend Shared Function _LogErrorMapi(errorCode As MAPIError) As String
        ' Initialize to a generic error message.
        Dim errorText As String = [String].Empty

        Select Case errorCode
            Case MAPIError.MAPI_USER_ABORT
                errorText = "User Aborted."

            Case MAPIError.MAPI_E_FAILURE
                errorText = "MAPI Failure."

            Case MAPIError.MAPI_E_LOGIN_FAILURE
                errorText = "Login Failure."

            Case MAPIError.MAPI_E_DISK_FULL
                errorText = "MAPI Disk full."

            Case MAPIError.MAPI_E_INSUFFICIENT_MEMORY
                errorText = "MAPI Insufficient memory."

            Case MAPIError.MAPI_E_BLK_TOO_SMALL
                errorText = "MAPI Block too small."

            Case MAPIError.MAPI_E_TOO_MANY_SESSIONS
                errorText = "MAPI Too many sessions."

            Case MAPIError.MAPI_E_TOO_MANY_FILES
                errorText = "MAPI too many files."

            Case MAPIError.MAPI_E_TOO_MANY_RECIPIENTS
                errorText = "MAPI too many recipients."

            Case MAPIError.MAPI_E_ATTACHMENT_NOT_FOUND
                errorText = "MAPI Attachment not found."

            Case MAPIError.MAPI_E_ATTACHMENT_OPEN_FAILURE
                errorText = "MAPI Attachment open failure."

            Case MAPIError.MAPI_E_ATTACHMENT_WRITE_FAILURE
                errorText = "MAPI Attachment Write Failure."

            Case MAPIError.MAPI_E_UNKNOWN_RECIPIENT
                errorText = "MAPI Unknown recipient."

            Case MAPIError.MAPI_E_BAD_RECIPTYPE
                errorText = "MAPI Bad recipient type."

            Case MAPIError.MAPI_E_NO_MESSAGES
                errorText = "MAPI No messages."

            Case MAPIError.MAPI_E_INVALID_MESSAGE
                errorText = "MAPI Invalid message."

            Case MAPIError.MAPI_E_TEXT_TOO_LARGE
                errorText = "MAPI Text too large."

            Case MAPIError.MAPI_E_INVALID_SESSION
                errorText = "MAPI Invalid session."

            Case MAPIError.MAPI_E_TYPE_NOT_SUPPORTED
                errorText = "MAPI Type not supported."

            Case MAPIError.MAPI_E_AMBIGUOUS_RECIPIENT
                errorText = "MAPI Ambiguous recipient."

            Case MAPIError.MAPI_E_MESSAGE_IN_USE
                errorText = "MAPI Message in use."

            Case MAPIError.MAPI_E_NETWORK_FAILURE
                errorText = "MAPI Network failure."

            Case MAPIError.MAPI_E_INVALID_EDITFIELDS
                errorText = "MAPI Invalid edit fields."

            Case MAPIError.MAPI_E_INVALID_RECIPS
                errorText = "MAPI Invalid Recipients."

            Case MAPIError.MAPI_E_NOT_SUPPORTED
                errorText = "MAPI Not supported."

            Case MAPIError.MAPI_E_NO_LIBRARY
                errorText = "MAPI No Library."

            Case MAPIError.MAPI_E_INVALID_PARAMETER
                errorText = "MAPI Invalid parameter."
        End Select
        Return "Error sending MAPI Email. Error: " & errorText & " (code = " & CInt(errorCode).ToString() & ")."
    End Function

End Class
