' Declares Win32 list-view and network-enumeration constants, two layouts of the NETRESOURCE
' structure, and P/Invoke signatures for SendMessage and the mpr.dll WNet enumeration functions.
' ListViewMsg supplies the message and width value that mainInterface passes to SendMessage for
' each column, so every list column is auto-sized to fit its header. The WNet functions follow
' that API's open, enumerate, close sequence, with the handle written by WNetOpenEnum passed to
' the other two.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Namespace pelvaLia
Public Class ListViewMsg
    Public Const LVM_FIRST As Integer = &H1000
    ''' <summary>
    ''' The message is an offset from the base of the list-view message range: &amp;H1000 + 30 =
    ''' &amp;H101E.
    ''' </summary>
    Public Const LVM_SETCOLUMNWIDTH As Integer = LVM_FIRST + 30
    ''' <summary>
    ''' Sent as lParam, with the column index as wParam; this negative value sizes the column to its
    ''' header text instead of to a pixel width.
    ''' </summary>
    Public Const LVSCW_AUTOSIZE_USEHEADER As Integer = -2
End Class
Public Class API
#Region "Konstanten"
    ' Added from Mpr.h
    Public Const RESOURCE_CONNECTED As Integer = &H1
    Public Const RESOURCE_GLOBALNET As Integer = &H2
    Public Const RESOURCE_REMEMBERED As Integer = &H3
    Public Const RESOURCEDISPLAYTYPE_DIRECTORY As Long = &H9
    Public Const RESOURCEDISPLAYTYPE_DOMAIN As Long = &H1
    Public Const RESOURCEDISPLAYTYPE_FILE As Long = &H4
    Public Const RESOURCEDISPLAYTYPE_GENERIC As Long = &H0
    Public Const RESOURCEDISPLAYTYPE_GROUP As Long = &H5
    Public Const RESOURCEDISPLAYTYPE_NETWORK As Long = &H6
    Public Const RESOURCEDISPLAYTYPE_ROOT As Long = &H7
    Public Const RESOURCEDISPLAYTYPE_SERVER As Long = &H2
    Public Const RESOURCEDISPLAYTYPE_SHARE As Long = &H3
    Public Const RESOURCEDISPLAYTYPE_SHAREADMIN As Long = &H8
    Public Const RESOURCETYPE_ANY As Integer = &H0
    Public Const RESOURCETYPE_DISK As Integer = &H1
    Public Const RESOURCETYPE_PRINT As Integer = &H2
    ''' <summary>
    ''' A &amp;HFFFFFFFF literal typed as Integer holds -1.
    ''' </summary>
    Public Const RESOURCETYPE_UNKNOWN As Integer = &HFFFFFFFF
    Public Const RESOURCEUSAGE_ALL As Integer = 0
    Public Const RESOURCEUSAGE_CONNECTABLE As Integer = &H1
    Public Const RESOURCEUSAGE_CONTAINER As Integer = &H2
    Public Const RESOURCEUSAGE_RESERVED As Integer = &H80000000
    Public Const NO_ERROR As Integer = 0
    Public Const ERROR_MORE_DATA As Integer = 234
    Public Const RESOURCE_ENUM_ALL As Integer = &HFFFFFFFF
#End Region

#Region "Strukturen"
    ''' <summary>
    ''' The four name fields are held as Integer, so they are raw addresses into the buffer that
    ''' WNetEnumResource fills, not strings.
    ''' </summary>
    Public Structure NETRESOURCE
        ' Added from Mpr.h
        Dim dwScope As Integer
        Dim dwType As Integer
        Dim dwDisplayType As Integer
        Dim dwUsage As Integer
        Dim pLocalName As Integer
        Dim pRemoteName As Integer
        Dim pComment As Integer
        Dim pProvider As Integer
    End Structure
    ''' <summary>
    ''' Same field order with String members, which the marshaller converts to native strings;
    ''' WNetOpenEnum takes this form as its starting container.
    ''' </summary>
    Public Structure NETRESOURCE_REAL
        Dim dwScope As Integer
        Dim dwType As Integer
        Dim dwDisplayType As Integer
        Dim dwUsage As Integer
        Dim sLocalName As String
        Dim sRemoteName As String
        Dim sComment As String
        Dim sProvider As String
  		End Structure
#End Region

    <DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)> Public Shared Function _
                  SendMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, _
                              ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function
    ''' <summary>
    ''' The A alias binds the ANSI entry point, and lphEnum receives the enumeration handle.
    ''' </summary>
    Public Declare Function WNetOpenEnum Lib "mpr.dll" Alias "WNetOpenEnumA" _
            (ByVal dwScope As Integer, ByVal dwType As Integer, ByVal dwUsage As Integer, _
            <MarshalAs(UnmanagedType.Struct)> ByRef lpNetResource As NETRESOURCE_REAL, _
            ByRef lphEnum As Integer) As Integer

    ''' <summary>
    ''' lpcCount and lpBufferSize are in/out: the caller gives the entry count wanted and the buffer
    ''' size. The call writes back how many entries it returned, or the size it needs when it
    ''' answers ERROR_MORE_DATA.
    ''' </summary>
    Public Declare Function WNetEnumResource Lib "mpr.dll" Alias "WNetEnumResourceA" _
            (ByVal hEnum As Integer, ByRef lpcCount As Integer, _
        <MarshalAs(UnmanagedType.Struct)> ByRef lpBuffer As NETRESOURCE, _
            ByRef lpBufferSize As Integer) As Integer

    ''' <summary>
    ''' Releases the handle opened by WNetOpenEnum.
    ''' </summary>
    Public Declare Function WNetCloseEnum Lib "mpr.dll" (ByVal hEnum As Integer) As Integer
End Class
End Namespace
