'SEE ALSO:
'http://msdn.microsoft.com/library/default.asp?url=/library/en-us/netdir/netdir/file_info_3.asp
'http://www.pinvoke.net/default.aspx/Structures/FILE_INFO_3.html

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the netapi32 open-file functions: Open fetches every open file into one native buffer,
''' Next walks that buffer one record at a time, Close releases it, and Disconnect closes a file by
''' its id.
''' </summary>
Public Class NetFile
    ' Access permissions...Combine to form permission bitmask
    Public Enum Perm_File
        PERM_FILE_READ = &H1
        PERM_FILE_WRITE = &H2
        PERM_FILE_CREATE = &H4
        PERM_FILE_EXEC = &H8
        PERM_FILE_DELETE = &H10
        PERM_FILE_ATTRIB = &H20
        PERM_FILE_PERM = &H40
    End Enum

    ' Contains information about an open file
    Private Structure FILE_INFO_3
        ''' <summary>
        ''' The field order and sizes must match the native level-3 record, because Next reads the
        ''' buffer by copying this layout directly.
        ''' </summary>
        Public Fi3Id As Integer
        Public Fi3Permissions As Integer
        Public Fi3NumLocks As Integer
        ''' <summary>
        ''' The path and user name are pointers to strings inside the native buffer, so they stay
        ''' valid only until Close frees that buffer.
        ''' </summary>
        Public Fi3Pathname As IntPtr
        Public Fi3UserName As IntPtr
    End Structure

    ' UNMANAGED...Declare function calls...
    <DllImportAttribute("netapi32.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function NetFileEnum(ByVal ServerName As String, _
                                        ByVal Basepath As String, _
                                        ByVal UserName As String, _
                                        ByVal Level As Integer, _
                                        ByRef BufPtr As IntPtr, _
                                        ByVal PrefMaxLen As Integer, _
                                        ByRef EntriesRead As Integer, _
                                        ByRef TotalEntries As Integer, _
                                        ByRef ResumeHandle As IntPtr) As Integer
    End Function

    <DllImportAttribute("netapi32.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function NetApiBufferFree(ByVal BufPtr As IntPtr) As Integer
    End Function
    <DllImportAttribute("netapi32.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function NetFileClose(ByVal ServerName As String, _
                                         ByVal FileId As Integer) As Integer
    End Function

    Private Enum NERR
        NERR_Success = 0
        ERROR_MORE_DATA = 234                'dderror
        ERROR_NO_BROWSER_SERVERS_FOUND = 6118
        ERROR_INVALID_NAME = 123                   'winerror
        ERROR_INVALID_LEVEL = 124
        ERROR_ACCESS_DENIED = 5
        ERROR_INVALID_PARAMETER = 87               'winerror
        ERROR_NOT_ENOUGH_MEMORY = 8
        ERROR_NETWORK_BUSY = 54
        ERROR_BAD_NETPATH = 53
        ERROR_NO_NETWORK = 1222
        ERROR_INVALID_HANDLE_STATE = 1609
        ERROR_EXTENDED_ERROR = 1208
    End Enum

    ''' <summary>
    ''' A preferred length of -1 lets the API allocate a buffer large enough for all entries, so
    ''' Open makes a single call.
    ''' </summary>
    Private Const MAX_PREFERRED_LENGTH As Integer = -1

    Private BufPtr As IntPtr
    Private ServerName As String = ""
    Private BasePath As String = ""
    Private UserName As String = ""

    Private EntriesRead As Integer
    Private TotalEntries As Integer
    Private ResumeHandle As IntPtr
    Private FI3 As FILE_INFO_3
    Private Nf As NetFileInfo

    Private CurrPtr As IntPtr
    Private Entries As Integer
    Private Opened As Boolean
    Private iRet As Integer

    Public Structure NetFileInfo
        Public FileId As Integer
        Public Permissions As Integer
        Public NumLocks As Integer
        Public PathName As String
        Public UserName As String
    End Structure

    Public Function Open() As Boolean
        'Open enumerates the open files and returns whether it succeeded

        If Opened Then
            ' Reopening frees the previous buffer first, so the earlier records are released
            ' before BufPtr is overwritten.
            Close()
        Else
            ' The platform check runs only on a first open, because an already open instance has
            ' already passed it.
            If (Environment.OSVersion.Platform = PlatformID.Win32NT) = False Then
                MessageBox.Show("Unsupported operating system", "NetFile", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        ' A zero resume handle makes the enumeration start from the first open file.
        ResumeHandle = IntPtr.Zero 'reset

        'Get FILE_INFO_3 level
        iRet = NetFileEnum(ServerName, BasePath, UserName, 3, BufPtr, MAX_PREFERRED_LENGTH, EntriesRead, TotalEntries, ResumeHandle)

        ' Only a zero return counts as success; any other code leaves Opened False and Entries at
        ' 0, so Next returns Nothing.
        Opened = (iRet = NERR.NERR_Success)
        If (Opened) Then
            Entries = EntriesRead
            ' CurrPtr is the read cursor that Next advances through the buffer.
            CurrPtr = BufPtr
        Else
            Entries = 0
        End If
        Open = Opened
    End Function

    Public Function [Next]() As NetFileInfo
        'Next returns the next open file, enumerates first if not already open
        If Opened = False Then
            ' Next opens lazily, so callers can skip Open.
            Open()
        End If
        If (Entries > 0) And Opened Then
            FI3 = CType(Marshal.PtrToStructure(CurrPtr, GetType(FILE_INFO_3)), FILE_INFO_3)

            Nf.FileId = FI3.Fi3Id
            Nf.Permissions = FI3.Fi3Permissions
            Nf.NumLocks = FI3.Fi3NumLocks
            ' The strings are copied into managed strings here, so the returned values remain
            ' usable after Close.
            Nf.PathName = Marshal.PtrToStringAuto(FI3.Fi3Pathname)
            Nf.UserName = Marshal.PtrToStringAuto(FI3.Fi3UserName)

            ' The cursor advances by the record size: 3 Integers (12 bytes), 4 bytes of padding
            ' and 2 pointers give 32 bytes on 64-bit; on 32-bit it is 12 plus 2 pointers of 4
            ' bytes, giving 20.
            CurrPtr = IntPtr.Add(CurrPtr, Marshal.SizeOf(FI3))
            Entries = Entries - 1

            [Next] = Nf
        Else
            ' For this structure, Nothing gives FileId 0 and null strings, which marks the end of
            ' the records.
            Return Nothing
        End If
    End Function

    Public Function Count() As Integer
        'Count returns the number of remaining items, 0 if not open
        If Opened Then
            ' The result counts the records not yet returned by Next, not the total from the
            ' enumeration.
            Count = Entries
        Else
            Count = 0
        End If
    End Function

    Public Function Close() As Boolean
        'Close frees the enumeration buffer
        If Opened = False Then
            Return True
        End If
        iRet = NetApiBufferFree(BufPtr)
        Entries = 0
        ' Clearing Opened stops a second Close from freeing the same buffer again.
        Opened = False
        Close = (iRet = NERR.NERR_Success)
    End Function

    Public Function Disconnect(ByVal Id As Integer) As Boolean
        'Disconnects network resource specified by Id
        iRet = NetFileClose(ServerName, Id)
        Disconnect = (iRet = NERR.NERR_Success)
    End Function
End Class
