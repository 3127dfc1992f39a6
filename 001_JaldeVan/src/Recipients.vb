#Region "Using directives"
Imports System.Collections
Imports System.Runtime.InteropServices
Imports JaldeVan.MapiMailMessage
Imports JaldeVan.MapiMailMessage.MAPIHelperInterop
#End Region

''' <summary>
''' One mail recipient; converted to a MapiRecipDesc only at send time.
''' </summary>
Public Class Recipient

#Region "Fields"
    ''' <summary> Indirizzo in formato dominio@provider.sito </summary>
    Public Address As String = Nothing
    ''' <summary> Nome persona </summary>
    Public DisplayName As String = Nothing
    ''' <summary> Tipo di destinatario </summary>
    Public RecipientType As RecipientType = RecipientType.[To]
#End Region

#Region "Constructors"

    ''' <summary>
    '''   Creates an instance of the Recipient class.
    ''' </summary>
    ''' <param name="address__1">
    '''   The email address of this recipient.
    ''' </param>
    Public Sub New(address__1 As String)
        Address = address__1
    End Sub

    ''' <summary>
    '''   Creates an instance of the Recipient class.
    ''' </summary>
    ''' <param name="address__1">
    '''   The email address of this recipient.
    ''' </param>
    ''' <param name="displayName__2">
    '''   The display name associated with the email address for this recipient.
    '''   A recipient of this class probably appears in the Outlook Address Book.
    ''' </param>
    Public Sub New(address__1 As String, displayName__2 As String)
        Address = address__1
        DisplayName = displayName__2
    End Sub

    ''' <summary>
    '''   Creates an instance of the Recipient class.
    ''' </summary>
    ''' <param name="address__1">
    '''   The email address of this recipient.
    ''' </param>
    ''' <param name="recipientType__2">
    '''   The type of e-mail recipient.
    ''' </param>
    Public Sub New(address__1 As String, recipientType__2 As RecipientType)
        Address = address__1
        RecipientType = recipientType__2
    End Sub

    ''' <summary>
    '''   Creates an instance of the Recipient class.
    ''' </summary>
    ''' <param name="address__1">
    '''   The email address of this recipient.
    ''' </param>
    ''' <param name="displayName__2">
    '''   The display name associated with the email address for this recipient.
    '''   A recipient of this class probably appears in the Outlook Address Book.
    ''' </param>
    ''' <param name="recipientType__3">
    '''   The type of e-mail recipient.
    ''' </param>
    Public Sub New(address__1 As String, displayName__2 As String, recipientType__3 As RecipientType)
        Address = address__1
        DisplayName = displayName__2
        RecipientType = recipientType__3
    End Sub

#End Region

    ''' <summary>
    '''   Converts this object into a form for interoperating
    '''   with the MAPI/Outlook module.
    ''' </summary>
    ''' <returns>
    '''   A MapiRecipDesc structure with the same information
    '''   as this object.
    ''' </returns>
    Friend Function GetInteropRepresentation() As MapiRecipDesc
        Dim interop As New MapiRecipDesc()

        ' Without a display name the address is sent as Name and Address stays Nothing; with
        ' one, both fields are filled.
        If DisplayName Is Nothing Then
            interop.Name = Address
        Else
            interop.Name = DisplayName
            interop.Address = Address
        End If

        ' The enum value is the MAPI recipient class: To=1, CC=2, BCC=3.
        interop.RecipientClass = CInt(RecipientType)

        Return interop
    End Function
End Class

''' <summary>
''' Only Recipient objects may go into the list: Item and the interop conversion cast every
''' entry and throw InvalidCastException on anything else.
''' </summary>
Public Class RecipientCollection
    Inherits CollectionBase

    Public Sub New()
    End Sub

#Region "Methods"

    ''' <summary>
    '''   Adds a Recipient object to the collection.
    ''' </summary>
    ''' <param name="value">
    '''   The recipient to add.
    ''' </param>
    Public Sub Add(value As Recipient)
        List.Add(value)
    End Sub

    ''' <summary>
    '''   Adds a new Recipient to the collection.
    ''' </summary>
    ''' <param name="address">
    '''   The email address of the e-mail recipient.
    ''' </param>
    Public Sub Add(address As String)
        Add(New Recipient(address))
    End Sub

    ''' <summary>
    '''   Adds a new Recipient to the collection.
    ''' </summary>
    ''' <param name="address">
    '''   The email address of the e-mail recipient.
    ''' </param>
    ''' <param name="displayName">
    '''   The display name associated with the email address for the email recipient.
    ''' </param>
    Public Sub Add(address As String, displayName As String)
        Add(New Recipient(address, displayName))
    End Sub

    ''' <summary>
    '''   Adds a new Recipient to the collection.
    ''' </summary>
    ''' <param name="address">
    '''   The email address of the e-mail recipient.
    ''' </param>
    ''' <param name="recipientType">
    '''   The type of e-mail recipient.
    ''' </param>
    Public Sub Add(address As String, recipientType As RecipientType)
        Add(New Recipient(address, recipientType))
    End Sub

    ''' <summary>
    '''   Adds a Recipient object to the collection.
    ''' </summary>
    ''' <param name="address">
    '''   The email address of the e-mail recipient.
    ''' </param>
    ''' <param name="displayName">
    '''   The display name associated with the email address for the email recipient.
    ''' </param>
    ''' <param name="recipientType">
    '''   The type of e-mail recipient.
    ''' </param>
    Public Sub Add(address As String, displayName As String, recipientType As RecipientType)
        Add(New Recipient(address, displayName, recipientType))
    End Sub

#End Region
    ''' <summary>
    '''   Represents the object at the given index in the collection.
    ''' </summary>
    ''' <param name="index">
    '''   The index of the object to return.
    ''' </param>
    ''' <value>
    '''   Gets the Recipient object at the given index in the collection.
    ''' </value>
    Default Public ReadOnly Property Item(index As Integer) As Recipient
        Get
            Return CType(List(index), Recipient)
        End Get
    End Property

    ''' <summary>
    '''   Converts this object into a form for interoperating with the MAPI/Outlook module.
    ''' </summary>
    ''' <returns>
    '''   A disposable InteropRecipientCollection object with a handle to the
    '''   interop representation of this collection.
    ''' </returns>
    Friend Function GetInteropRepresentation() As InteropRecipientCollection
        Return New InteropRecipientCollection(Me)
    End Function

#Region "InteropRecipientCollection"

    ''' <summary>
    ''' A disposable value type: a copy shares the same handle, and disposing one copy does not
    ''' clear the other. It must be disposed exactly once, as the Using block in _ShowMail does.
    ''' </summary>
    Friend Structure InteropRecipientCollection
        Implements IDisposable
        ''' <summary>
        ''' The count is taken once here; recipients added later are neither marshaled nor
        ''' freed.
        ''' </summary>
        Public Sub New(outer As RecipientCollection)
            _count = outer.Count

            ' An empty collection allocates nothing; Dispose then skips freeing because the
            ' handle is Zero.
            If _count = 0 Then
                _handle = IntPtr.Zero
                Return
            End If

            Dim recipDescSize As Integer = Marshal.SizeOf(GetType(MapiRecipDesc))

            ' Contiguous array of native descriptors, e.g. 3 recipients take 3 * recipDescSize
            ' bytes.
            _handle = Marshal.AllocHGlobal(_count * recipDescSize)

            Dim ptr As IntPtr = _handle
            For Each native As Recipient In outer
                ' False because the block is fresh; the strings allocated here are freed by
                ' DestroyStructure in Dispose.
                Marshal.StructureToPtr(native.GetInteropRepresentation(), ptr, False)
                ptr += recipDescSize
            Next
        End Sub

        Public ReadOnly Property Handle As IntPtr
            Get
                Return _handle
            End Get
        End Property

        Public Sub Dispose()
            If _handle <> IntPtr.Zero Then
                Dim t As Type = GetType(MapiRecipDesc)
                Dim size As Integer = Marshal.SizeOf(t)
                Dim p As IntPtr = _handle

                ' Walks exactly _count entries, matching what the constructor wrote.
                For i As Integer = 0 To _count - 1
                    Marshal.DestroyStructure(p, t)
                    p += size
                Next

                Marshal.FreeHGlobal(_handle)
                ' Resetting the handle makes a second Dispose on the same variable do nothing.
                _handle = IntPtr.Zero
                _count = 0
            End If
        End Sub

        Private _handle As IntPtr
        Private _count As Integer
#Region "IDisposable Members"

        ''' <summary>
        ''' The interface entry point; both Dispose names do the same work.
        ''' </summary>
        Public Sub Dispose1() Implements IDisposable.Dispose
            Dispose()
        End Sub

#End Region
    End Structure

#End Region
End Class
