Imports System.IO
Imports System.Runtime.InteropServices

Namespace Jallavik.Framework.Core
Public Class clMAPI

    'flags that are used when sending mail
    Private Const MAPI_LOGON_UI As Integer = &H1

    Private Const MAPI_DIALOG As Integer = &H8

    'this limit is application specific, has nothing to do
    'with Outlook, Exchange or MAPI
    Private Const MAX_ATTACHMENTS As Integer = 20

    'custom enumeration to hold mail recipient types (to, cc, bcc)
    Enum howTo

        MAPI_ORIG = 0
        MAPI_TO
        MAPI_CC
        MAPI_BCC
    End Enum

    'custom enumeration to decipher error codes returned by MAPI
    Enum enMAPIReturnValues
        MAPI_SUCCESS = 0
        MAPI_E_USER_ABORT
        MAPI_E_FAILURE
        MAPI_E_LOGIN_FAILURE
        MAPI_E_DISK_FULL
        MAPI_E_INSUFFICIENT_MEMORY
        MAPI_E_BLK_TOO_SMALL
        MAPI_E_UNKNOWN
        MAPI_E_TOO_MANY_SESSIONS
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
        MAPI_E_UNICODE_NOT_SUPPORTED
    End Enum

    'this is the external function declaration, this is the only real
    'MAPI function this class needs to call.
    <DllImport("MAPI32.DLL")>
    Private Shared Function MAPISendMail(ByVal sess As IntPtr, ByVal hwnd As IntPtr, ByVal message As MapiMessage, ByVal flg As Integer, ByVal rsv As Integer) As Integer
    End Function
    Private lisRecipients As List(Of MapiRecipDesc) = Nothing
    Private lisAttachments As List(Of String) = Nothing
    Private iLastError As enMAPIReturnValues = enMAPIReturnValues.MAPI_SUCCESS
    Private sClientName As String = String.Empty
    Public ReadOnly Property ClientName() As String
        Get
            If (String.IsNullOrEmpty(sClientName) = True) Then
                Try
                    Dim objValue As Object = Microsoft.Win32.Registry.GetValue(Jallavik.Framework.App.BaseApp.RegistryKeyName, "ClientName", Nothing)
                    If (objValue Is Nothing = True) Then
                        objValue = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Clients\Mail", String.Empty, Nothing)
                        If (objValue Is Nothing = False) Then
                            sClientName = objValue.ToString
                        Else
                            sClientName = String.Empty
                        End If
                    Else
                        sClientName = objValue.ToString
                    End If
                Catch ex As Exception
                    sClientName = String.Empty
                Finally
                    sClientName = sClientName.Trim
                End Try
            End If

            Return (sClientName)
        End Get
    End Property
    Public Function AddRecipientTo(ByVal sEmailAddress As String) As Boolean
        Return (priAddRecipient(sEmailAddress, howTo.MAPI_TO))
    End Function

    Public Function AddRecipientCC(ByVal sEmailAddress As String) As Boolean
        Return (priAddRecipient(sEmailAddress, howTo.MAPI_CC))
    End Function

    Public Function AddRecipientBCC(ByVal sEmailAddress As String) As Boolean
        Return (priAddRecipient(sEmailAddress, howTo.MAPI_BCC))
    End Function

    Public Sub AddAttachment(ByVal sAttachmentFullPath As String)
        If (lisAttachments Is Nothing = True) Then
            lisAttachments = New List(Of String)
            lisAttachments.Add(sAttachmentFullPath)
        Else
            lisAttachments.Add(sAttachmentFullPath)
        End If
    End Sub

    Public Function SendMailPopup(ByVal sSubject As String, ByVal sBody As String) As enMAPIReturnValues
        Return (priSendMail(sSubject, sBody, MAPI_DIALOG Or MAPI_LOGON_UI))
    End Function

    Public Function SendMailDirect(ByVal sSubject As String, ByVal sBody As String) As enMAPIReturnValues
        Return (priSendMail(sSubject, sBody, MAPI_LOGON_UI))
    End Function

    Public Function GetLastErrorLocalizedDescription() As String
        Dim sMessage As String = String.Empty
        If (iLastError >= enMAPIReturnValues.MAPI_SUCCESS AndAlso iLastError <= enMAPIReturnValues.MAPI_E_UNICODE_NOT_SUPPORTED) Then
            sMessage = App.BaseApp.GetString(iLastError.ToString)
        Else
            sMessage = CInt(iLastError).ToString
        End If

        Return (sMessage)
    End Function

    Private Function priSendMail(ByVal sSubject As String, ByVal sBody As String, ByVal iHow As Integer) As enMAPIReturnValues
        Dim msg As New MapiMessage()

        'anything sent in sSubject will be the subject line for the message
        msg.subject = sSubject

        'anything in sBody will be the body of the email message
        msg.noteText = sBody

        'here we call a function to set the recipients of the message
        msg.recips = priGetRecipients(msg.recipCount)

        'here we call a function to set the attachments for the message
        msg.files = priGetAttachments(msg.fileCount)

        'here we make the call to send the MAPI enabled mail client
        '(usually Outlook) to compose a new mail message.
        If ((lisAttachments Is Nothing = False) AndAlso (lisAttachments.Count > MAX_ATTACHMENTS)) Then
            iLastError = enMAPIReturnValues.MAPI_E_TOO_MANY_FILES
        Else
            iLastError = CType(MAPISendMail(IntPtr.Zero, IntPtr.Zero, msg, iHow, 0), enMAPIReturnValues)
        End If

        If (iLastError > enMAPIReturnValues.MAPI_E_USER_ABORT AndAlso iLastError <= enMAPIReturnValues.MAPI_E_UNICODE_NOT_SUPPORTED) Then
            MessageBox.Show(App.BaseApp.GetStringFormat("Non è stato possibile gestire il programma di posta predefinito. {0}Descrizione errore: '{1}'{2}Codice: {3} ({4}).", Environment.NewLine, GetLastErrorLocalizedDescription(), Environment.NewLine, CInt(iLastError), iLastError.ToString), App.BaseApp.Current.WindowsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf (iLastError > enMAPIReturnValues.MAPI_E_UNICODE_NOT_SUPPORTED) Then
            MessageBox.Show(App.BaseApp.GetStringFormat("Non è stato possibile gestire il programma di posta predefinito a causa di un errore sconosciuto. {0}Codice errore: {1}.", Environment.NewLine, CInt(iLastError)), App.BaseApp.Current.WindowsTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        If (IntPtr.Size = 4) Then
            '32-bit system us this method
            priCleanup32(msg)
        Else
            priCleanup64(msg)
        End If

        Return (iLastError)
    End Function

    Private Function priAddRecipient(ByVal sEmailAddress As String, ByVal iHow As howTo) As Boolean
        Dim recipient As New MapiRecipDesc()

        recipient.recipClass = CInt(iHow)

        'this is the display name of the recipient (the part that appears outside of the < >
        'when looking at a sent email message
        recipient.name = sEmailAddress

        If (lisRecipients Is Nothing = True) Then
            lisRecipients = New List(Of MapiRecipDesc)
            lisRecipients.Add(recipient)
        Else
            lisRecipients.Add(recipient)
        End If

        Return (True)
    End Function

    Private Function priGetRecipients(ByRef iRecipCount As Integer) As IntPtr
        Dim intPtrSize As Integer
        Dim intPtrLoc As Integer
        Dim intPtrLoc64 As Long

        Dim ptrReturn As IntPtr = IntPtr.Zero

        'set the count to zero
        iRecipCount = 0

        'ensure collection is not nothing and that
        'it contains items
        If (lisRecipients Is Nothing = False) Then
            If (lisRecipients.Count > 0) Then
                'get the size of the MapiRecipDesc object
                intPtrSize = Marshal.SizeOf(GetType(MapiRecipDesc))
                'allocate memory from the heap to hold the recipient structures
                ptrReturn = Marshal.AllocHGlobal(lisRecipients.Count * intPtrSize)
                'set the location in memory to the beginning of the allocated block
                If (IntPtr.Size = 4) Then
                    'this is a 32-bit system
                    intPtrLoc = ptrReturn.ToInt32()

                    For Each oRecipient As MapiRecipDesc In lisRecipients
                        'copy data from the managed recipient structure to the
                        'unmanaged memory allocated above
                        Marshal.StructureToPtr(oRecipient, New IntPtr(intPtrLoc), False)

                        'increment the pointer by the size of the unmanaged structure
                        intPtrLoc = intPtrLoc + intPtrSize
                    Next

                Else
                    'this is a 64-bit system
                    intPtrLoc64 = ptrReturn.ToInt64()

                    For Each oRecipient As MapiRecipDesc In lisRecipients
                        'copy data from the managed recipient structure to the
                        'unmanaged memory allocated above
                        Marshal.StructureToPtr(oRecipient, New IntPtr(intPtrLoc64), False)

                        'increment the pointer by the size of the unmanaged structure
                        intPtrLoc64 = intPtrLoc64 + intPtrSize
                    Next

                End If

                iRecipCount = lisRecipients.Count
            End If
        End If

        Return (ptrReturn)
    End Function

    Private Function priGetAttachments(ByRef iFileCount As Integer) As IntPtr
        Dim intPtrSize As Integer
        Dim intPtrLoc As Integer
        Dim intPtrLoc64 As Long

        Dim ptrReturn As IntPtr = IntPtr.Zero

        'set the count to zero
        iFileCount = 0

        'ensure collection is not nothing and that
        'it contains items
        If ((lisAttachments Is Nothing = False) AndAlso (lisAttachments.Count > 0 AndAlso lisAttachments.Count <= MAX_ATTACHMENTS)) Then
            'get the size of the MapiFileDesc object
            intPtrSize = Marshal.SizeOf(GetType(MapiFileDesc))
            'allocate memory from the heap to hold the attachment structures
            ptrReturn = Marshal.AllocHGlobal(lisAttachments.Count * intPtrSize)
            'set the location in memory to the beginning of the allocated block
            If (IntPtr.Size = 4) Then
                'this is a 32-bit system
                intPtrLoc = ptrReturn.ToInt32()

                For Each oAttachment As String In lisAttachments
                    Dim currentMapiFileDesc As New MapiFileDesc()

                    currentMapiFileDesc.position = -1

                    'the full name of the file
                    currentMapiFileDesc.name = Path.GetFileName(oAttachment)

                    'the fully qualified file name of the file
                    currentMapiFileDesc.path = oAttachment


                    'copy data from the managed attachment structure to the
                    'unmanaged memory allocated above
                    Marshal.StructureToPtr(currentMapiFileDesc, New IntPtr(intPtrLoc), False)

                    'increment the pointer by the size of the unmanaged structure
                    intPtrLoc = intPtrLoc + intPtrSize
                Next

            Else
                'this is a 64-bit system
                intPtrLoc64 = ptrReturn.ToInt64()

                For Each oAttachment As String In lisAttachments
                    Dim currentMapiFileDesc As New MapiFileDesc()

                    currentMapiFileDesc.position = -1

                    'the full name of the file
                    currentMapiFileDesc.name = Path.GetFileName(oAttachment)

                    'the fully qualified file name of the file
                    currentMapiFileDesc.path = oAttachment


                    'copy data from the managed attachment structure to the
                    'unmanaged memory allocated above
                    Marshal.StructureToPtr(currentMapiFileDesc, New IntPtr(intPtrLoc64), False)

                    'increment the pointer by the size of the unmanaged structure
                    intPtrLoc64 = intPtrLoc64 + intPtrSize
                Next

            End If

            iFileCount = lisAttachments.Count
        End If

        Return (ptrReturn)
    End Function

    Private Sub priCleanup32(ByRef msg As MapiMessage)
        Dim intPtrSize As Integer
        Dim intPtrLoc As Integer

        If (msg.recips <> IntPtr.Zero) Then
            intPtrSize = Marshal.SizeOf(GetType(MapiRecipDesc))
            intPtrLoc = msg.recips.ToInt32()

            For intCtr = 0 To msg.recipCount - 1
                Marshal.DestroyStructure(New IntPtr(intPtrLoc), GetType(MapiRecipDesc))
                intPtrLoc += intPtrSize
            Next

            Marshal.FreeHGlobal(msg.recips)
        End If

        If (msg.files <> IntPtr.Zero) Then
            intPtrSize = Marshal.SizeOf(GetType(MapiFileDesc))
            intPtrLoc = msg.files.ToInt32()

            For intCtr = 0 To msg.fileCount - 1
                Marshal.DestroyStructure(New IntPtr(intPtrLoc), GetType(MapiFileDesc))
                intPtrLoc += intPtrSize
            Next

            Marshal.FreeHGlobal(msg.files)
        End If

        'reinitialize the collections, just in case someone makes another call
        If (lisRecipients Is Nothing = False) Then
            lisRecipients.Clear()
        End If

        If (lisAttachments Is Nothing = False) Then
            lisAttachments.Clear()
        End If
    End Sub

    Private Sub priCleanup64(ByRef msg As MapiMessage)
        Dim intPtrSize As Integer
        Dim intPtrLoc As Long

        If (msg.recips <> IntPtr.Zero) Then
            intPtrSize = Marshal.SizeOf(GetType(MapiRecipDesc))
            intPtrLoc = msg.recips.ToInt64()

            For intCtr = 0 To msg.recipCount - 1
                Marshal.DestroyStructure(New IntPtr(intPtrLoc), GetType(MapiRecipDesc))
                intPtrLoc += intPtrSize
            Next

            Marshal.FreeHGlobal(msg.recips)
        End If

        If (msg.files <> IntPtr.Zero) Then
            intPtrSize = Marshal.SizeOf(GetType(MapiFileDesc))
            intPtrLoc = msg.files.ToInt64()

            For intCtr = 0 To msg.fileCount - 1
                Marshal.DestroyStructure(New IntPtr(intPtrLoc), GetType(MapiFileDesc))
                intPtrLoc += intPtrSize
            Next

            Marshal.FreeHGlobal(msg.files)
        End If

        'reinitialize the collections, just in case someone makes another call
        If (lisRecipients Is Nothing = False) Then
            lisRecipients.Clear()
        End If

        If (lisAttachments Is Nothing = False) Then
            lisAttachments.Clear()
        End If
    End Sub

#Region "Nested Types"

    <StructLayout(LayoutKind.Sequential)> _
    Public Class MapiFileDesc
        Public reserved As Integer
        Public flags As Integer
        Public position As Integer
        Public path As String
        Public name As String
        Public type As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class MapiRecipDesc
        Public reserved As Integer
        Public recipClass As Integer
        Public name As String
        Public address As String
        Public eIDSize As Integer
        Public enTryID As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class MapiMessage
        Public reserved As Integer
        Public subject As String
        Public noteText As String
        Public messageType As String
        Public dateReceived As String
        Public conversationID As String
        Public flags As Integer
        Public originator As IntPtr
        Public recipCount As Integer
        Public recips As IntPtr
        Public fileCount As Integer
        Public files As IntPtr
    End Class

#End Region

End Class
End Namespace
