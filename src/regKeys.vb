' Reads, sets and clears Windows registry values and application configuration settings through
' small read/write function pairs. A reader opens one key, returns one value and gives Nothing for
' a missing key, a failed open or a failed conversion. A writer stores a fixed value, stores the
' caller's value, or deletes the value. Many functions first open the parent key and call
' CreateSubKey in an inner Try, so the target key exists before the final open. Most functions
' swallow every exception, so callers see failure only as Nothing or by reading the value again.
' The module also keeps its own settings under HKLM Software\C2219S3S\SV10PK and builds a Jet
' OLEDB connection string from appSettings paths.
Imports Microsoft
Imports System.Environment
Imports System.Configuration
Imports System.Data.SqlClient
Imports Microsoft.Win32
Module regKeys
#Region "Einziges was sich geändert hat"
#Region "DEMO"
    ''' <summary>
    ''' Returns PaintDesktopVersion from HKCU Control Panel\Desktop as an Integer. A missing value
    ''' converts to 0, so 0 means either "stored as 0" or "not set". A key that cannot be opened or
    ''' stored data that cannot convert to Integer throws, the exception is swallowed, and the
    ''' function falls off its end, returning Nothing.
    ''' </summary>
    Public Function readWinVers()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            ' GetValue returns Nothing for an absent value, and assigning Nothing to an Integer
            ' gives 0 rather than an error.
            Dim sKey As Integer = key.GetValue("PaintDesktopVersion")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes 0 as a DWORD and returns that 0 on success. On failure, such as a missing key or no
    ''' write access, it returns Nothing, so a caller can tell the two outcomes apart by the return
    ''' value.
    ''' </summary>
    Public Function writeWinVersFalse()
        Try
            Dim sKey As Integer
            sKey = 0
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            key.SetValue("PaintDesktopVersion", sKey)
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Mirror of writeWinVersFalse that writes and returns 1. Both writers pass an Integer, so the
    ''' value is stored as a DWORD, and readWinVers converts it back without parsing text.
    ''' </summary>
    Public Function writeWinVersTrue()
        Try
            Dim sKey As Integer
            sKey = 1
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            key.SetValue("PaintDesktopVersion", sKey)
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads "Use Search Asst" from Explorer\CabinetState as a String. An absent value gives
    ''' Nothing, the same result as a failed open, so a caller cannot tell "not set" from "could not
    ''' read".
    ''' </summary>
    Public Function readAssistent()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\CabinetState", True)
            Dim sKey As String = key.GetValue("Use Search Asst")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Stores the text "no" as a string value. sKey is never assigned, so the function returns
    ''' Nothing whether or not the write succeeded; the effect shows only through readAssistent,
    ''' which then returns "no".
    ''' </summary>
    Public Function writeAssistentFalse()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\CabinetState", True)
            key.SetValue("Use Search Asst", "no")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Removes the value rather than writing a "yes", so this pair switches between "no" and
    ''' absent. DeleteValue without a second argument throws when the value is already gone, and the
    ''' Catch swallows that, so a repeated call changes nothing.
    ''' </summary>
    Public Function writeAssistentTrue()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\CabinetState", True)
            key.DeleteValue("Use Search Asst")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads StartMenuScrollPrograms from HKLM Explorer\Advanced as a String, for example "FALSE"
    ''' after writeStartMenuFalse. The key is opened with write access, and the result is Nothing
    ''' when that open throws or returns no key.
    ''' </summary>
    Public Function readStartMenu()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            Dim sKey As String = key.GetValue("StartMenuScrollPrograms")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Builds Explorer\Advanced one level at a time. Each Try opens the parent and calls
    ''' CreateSubKey, which creates the child or opens it if it already exists. Each level has its
    ''' own Try, so a failure at one level does not skip the next. The value is stored as the text
    ''' "FALSE", not as a DWORD.
    ''' </summary>
    Public Function writeStartMenuFalse()
        Dim key As Microsoft.Win32.RegistryKey
        Try
            key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
            key.CreateSubKey("Explorer")
        Catch ex As Exception

        End Try

        Try
            key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
            key.CreateSubKey("Advanced")
        Catch ex As Exception

        End Try

        ' The last open and the SetValue are outside any Try, so failures here reach the caller.
        ' If both creation steps failed, this open returns Nothing and the next line raises a
        ' NullReferenceException to the caller.
        key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
        key.SetValue("StartMenuScrollPrograms", "FALSE")

    End Function

    ''' <summary>
    ''' Uses the same level-by-level path building as writeStartMenuFalse, then removes the value
    ''' instead of writing a second text, so readStartMenu afterwards returns Nothing. As in the
    ''' False variant, a failure in the final open reaches the caller.
    ''' </summary>
    Public Function writeStartMenuTrue()
        Dim key As Microsoft.Win32.RegistryKey
        Try
            key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
            key.CreateSubKey("Explorer")
        Catch ex As Exception

        End Try

        Try
            key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
            key.CreateSubKey("Advanced")
        Catch ex As Exception

        End Try

        key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
        ' An absent StartMenuScrollPrograms is already the wanted state, so it does not throw.
        key.DeleteValue("StartMenuScrollPrograms", False)
    End Function

    ''' <summary>
    ''' Reads SnapToDefaultButton under HKCU Control Panel\Mouse as a String: "1" after
    ''' writeMausTrue, "0" after writeMausFalse, Nothing when absent or unreadable.
    ''' </summary>
    Public Function readMaus()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Mouse", True)
            Dim sKey As String = key.GetValue("SnapToDefaultButton")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Stores the text "0" as a string value, not a DWORD. Returns Nothing on every path because
    ''' sKey is never assigned.
    ''' </summary>
    Public Function writeMausFalse()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Mouse", True)
            key.SetValue("SnapToDefaultButton", "0")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Counterpart that stores the text "1", with the same Nothing return.
    ''' </summary>
    Public Function writeMausTrue()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Mouse", True)
            key.SetValue("SnapToDefaultButton", "1")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    'System Update

    Public Function readNoClose()
        ' The inner Try makes sure HKCU Policies\Explorer exists by opening Policies and calling
        ' CreateSubKey, so even this reader can create an empty Explorer key. A failure there is
        ' ignored, and the read then fails on its own. The value comes back as a String: a DWORD 1
        ' becomes "1", and an absent value gives Nothing. NoClose is also read by readShutdown and
        ' written by the writeNoClose and writeShutdown pairs, so all of them share this one
        ' value.
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
                ' Closing the parent only releases its handle; the subkey created on the line
                ' above remains.
                key.Close()
            Catch ex As Exception

            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            ' Assigning the boxed DWORD to a String converts it to its decimal text, so both the
            ' DWORD and the string forms written by the different NoClose writers read back as
            ' "1".
            Dim sKey As String = key2.GetValue("NoClose")
            key2.Close()
            Return (sKey)
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Makes sure Policies\Explorer exists, then stores NoClose as the text "1". writeShutdownTrue
    ''' stores the same value as DWORD 1, so the stored type depends on which writer ran last.
    ''' Returns Nothing on every path.
    ''' </summary>
    Public Function writeNoCloseFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception

            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.SetValue("NoClose", "1")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Deletes NoClose, with the same effect as writeShutdownFalse. If the value is absent,
    ''' DeleteValue throws, the exception is swallowed, and the state stays as it was.
    ''' </summary>
    Public Function writeNoCloseTrue()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception

            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.DeleteValue("NoClose")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates HKCU Policies\Explorer if needed, then returns NoWindowsUpdate as a String: "1"
    ''' after writeWindowsUpdateFalse, Nothing after writeWindowsUpdateTrue has removed it.
    ''' </summary>
    Public Function readUpdate()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception

            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As String = key2.GetValue("NoWindowsUpdate")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Stores NoWindowsUpdate as the text "1". The True variant deletes it, so this pair produces
    ''' only two states: "1" and absent.
    ''' </summary>
    Public Function writeWindowsUpdateFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception

            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.SetValue("NoWindowsUpdate", "1")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Deletes NoWindowsUpdate. When the value is already missing, the throw from DeleteValue is
    ''' swallowed and the result is the same.
    ''' </summary>
    Public Function writeWindowsUpdateTrue()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception

            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.DeleteValue("NoWindowsUpdate")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Reads LargeSystemCache from HKLM Memory Management. The two writers below store it as a
    ''' DWORD, so the String result is its decimal text, "0" or "2".
    ''' </summary>
    Public Function readSystemCache()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            Dim sKey As String = key.GetValue("LargeSystemCache")
            Return (sKey)

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Makes three changes in a fixed order, opening and closing a key for each: LargeSystemCache =
    ''' 0, Size = 1 under lanmanserver parameters, then removal of IoPageLockLimit. All three share
    ''' one Try, so a failure stops the remaining steps but keeps those already done. For example,
    ''' if IoPageLockLimit is already absent, the first two writes stand and the exception from the
    ''' delete is swallowed.
    ''' </summary>
    Public Function writelargeSystemCacheFalse()
        Try
            Dim key As Microsoft.Win32.RegistryKey
            Dim sKey As Integer
            sKey = 0
            Dim iSize As Integer = 1


            key = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.SetValue("LargeSystemCache", sKey)
            key.Close()


            ' The variable is reassigned to a different key; the previous handle was closed on the
            ' line above.
            key = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Services\lanmanserver\parameters", True)
            key.SetValue("Size", iSize)
            key.Close()

            key = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.DeleteValue("IoPageLockLimit")
            key.Close()

        Catch ex As Exception


        End Try

    End Function

    ''' <summary>
    ''' Counterpart that writes LargeSystemCache = 2, Size = 3 and IoPageLockLimit = 4000, all as
    ''' DWORDs, in that order, stopping at the first failure. IoPageLockLimit is also set by
    ''' writeDiscCache and read by readDiscCache, so a later writeDiscCache replaces the 4000, and
    ''' writelargeSystemCacheFalse removes whichever value is stored.
    ''' </summary>
    Public Function writeLargeSystemCacheTrue()
        Try
            Dim key As Microsoft.Win32.RegistryKey
            Dim sKey As Integer = 2
            Dim iSize As Integer = 3
            Dim iCache As Integer = 4000

            key = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.SetValue("LargeSystemCache", sKey)
            key.Close()


            key = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Services\lanmanserver\parameters", True)
            key.SetValue("Size", iSize)
            key.Close()

            key = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.SetValue("IoPageLockLimit", iCache)
            key.Close()

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Creates HKCU Policies\Explorer if missing, then returns ClearRecentDocsOnExit as a String:
    ''' "1" after writeRecentTrue, Nothing after writeRecentFalse.
    ''' </summary>
    Public Function readRecent()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try
            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As String = key2.GetValue("ClearRecentDocsOnExit")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Removes ClearRecentDocsOnExit after making sure the Explorer policy key exists. If the value
    ''' is missing, the exception from DeleteValue is swallowed.
    ''' </summary>
    Public Function writeRecentFalse()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try
            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.DeleteValue("ClearRecentDocsOnExit")
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes ClearRecentDocsOnExit as DWORD 1. The key opened just before is created by the inner
    ''' Try when it was missing.
    ''' </summary>
    Public Function writeRecentTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try
            Dim key3 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key3.SetValue("ClearRecentDocsOnExit", sKey)
        Catch ex As Exception
        End Try

    End Function


    ''' <summary>
    ''' Reads both connection-limit values from HKCU Internet Settings but returns only
    ''' MaxConnectionsPerServer, as a String: "4" after writeSpeedTrue, Nothing after
    ''' writeSpeedFalse or when the key cannot be opened.
    ''' </summary>
    Public Function readSpeed()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", True)
            Dim sServer As String = key.GetValue("MaxConnectionsPerServer")
            Dim s10 As String = key.GetValue("MaxConnectionsPer1_0Server")
            Return (sServer)
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Deletes the two connection-limit values in order. If MaxConnectionsPerServer is already
    ''' missing, the first DeleteValue throws and the second value stays in place, because both
    ''' calls share one Try.
    ''' </summary>
    Public Function writeSpeedFalse()
        Try
            Dim sServer As Integer = 1
            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", True)
            key2.DeleteValue("MaxConnectionsPerServer")
            key2.DeleteValue("MaxConnectionsPer1_0Server")

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes MaxConnectionsPerServer = 4 and MaxConnectionsPer1_0Server = 8 as DWORDs, so
    ''' readSpeed then returns "4".
    ''' </summary>
    Public Function writeSpeedTrue()
        Try
            Dim sServer, s10 As Integer
            sServer = 4
            s10 = 8
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", True)
            key.SetValue("MaxConnectionsPerServer", sServer)
            key.SetValue("MaxConnectionsPer1_0Server", s10)

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Returns Nothing when the key cannot be opened with write access or the value is absent,
    ''' because the swallowed exception and the Nothing from GetValue end in the same result.
    ''' </summary>
    Public Function readRegOrg() ' Liest die Organisation aus der Registry aus
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True)
            Dim key2 As String = key.GetValue("RegisteredOrganization")
            Return key2

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Same contract as readRegOrg for RegisteredOwner: the string on success, Nothing on any
    ''' failure or when the value is absent.
    ''' </summary>
    Public Function readRegOwner() ' Liest den Besitzer aus der Registry aus
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True)
            Dim key2 As String = key.GetValue("RegisteredOwner")
            Return key2

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns the Owner passed in only after SetValue has succeeded. On failure, for example no
    ''' write access to HKLM, it returns Nothing. A Nothing argument also makes SetValue throw, so
    ''' it also ends in Nothing.
    ''' </summary>
    Public Function writeOwner(ByVal Owner As String) ' Schreibt den Besitzer in die Registry
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True)
            key.SetValue("RegisteredOwner", Owner)
            Return Owner
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Same contract as writeOwner, applied to RegisteredOrganization: the argument comes back only
    ''' when it was stored.
    ''' </summary>
    Public Function writeOrga(ByVal Organisation As String) ' Schreibt die Organisation in die Registry
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True)
            key.SetValue("RegisteredOrganization", Organisation)
            Return Organisation
        Catch ex As Exception

        End Try
    End Function

    'Festplattencaching

    Public Function readDiscCache()
        ' Reads IoPageLockLimit as a String: "4000" after writeLargeSystemCacheTrue, the given
        ' number after writeDiscCache, Nothing after writelargeSystemCacheFalse has removed it.
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            Dim sKey As String = key.GetValue("IoPageLockLimit")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Size is an Integer, so the value is stored as a DWORD. The number is returned on success and
    ''' Nothing on failure. The value is shared with the large-system-cache pair, so whichever of
    ''' those calls runs last decides what is stored.
    ''' </summary>
    Public Function writeDiscCache(ByVal Size As Integer)
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.SetValue("IoPageLockLimit", Size)
            Return Size

        Catch ex As Exception

        End Try

    End Function


#End Region
#Region "PC OPTIMIEREN"

    ''' <summary>
    ''' Reads DisablePagingExecutive from HKLM Memory Management as a String, "0" or "1" after the
    ''' writers below.
    ''' </summary>
    Public Function readKernel()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)

            Dim sKey As String = key.GetValue("DisablePagingExecutive")
            Return (sKey)

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 0. The path differs from readKernel only in letter case, which the registry
    ''' ignores, so both name the same key.
    ''' </summary>
    Public Function writeKernelFalse()
        Try
            Dim sKey As Integer
            sKey = 0
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.SetValue("DisablePagingExecutive", sKey)

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 1 to the same value, so readKernel then returns "1".
    ''' </summary>
    Public Function writeKernelTrue()
        Try
            Dim sKey As Integer
            sKey = 1
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.SetValue("DisablePagingExecutive", sKey)

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes NtfsMftZoneReservation = 2 as a DWORD under HKLM FileSystem and returns 2 on success,
    ''' Nothing on failure.
    ''' </summary>
    Public Function BigMFT()
        Try
            Dim sBig As Integer
            sBig = 2
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\FileSystem", True)
            key.SetValue("NtfsMftZoneReservation", sBig)
            Return (sBig)
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Deletes NtfsMftZoneReservation and returns sBig, which is never assigned and so holds the
    ''' Integer default 0. Any failure, including a value that is already missing, returns Nothing
    ''' instead. So 0 means the delete ran and Nothing means it did not.
    ''' </summary>
    Public Function NormalMFT()
        Try
            Dim sBig As Integer
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\FileSystem", True)
            key.DeleteValue("NtfsMftZoneReservation")
            Return (sBig)
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Reads DisableSR under HKLM SystemRestore as a String. The key is not created first, so a
    ''' missing key and an absent value both give Nothing.
    ''' </summary>
    Public Function readSystemRestore()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SystemRestore", True)
            Dim sKey As String = key.GetValue("DisableSR")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Stores DisableSR = 1, so this "False" variant writes the non-zero value and
    ''' writeSystemRestoreTrue writes 0. readSystemRestore then returns "1" or "0".
    ''' </summary>
    Public Function writeSystemRestoreFalse()
        Try
            Dim sKey As Integer
            sKey = 1
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SystemRestore", True)
            key.SetValue("DisableSR", sKey)
            key.Close()

        Catch ex As Exception
        End Try
    End Function

    Public Function writeSystemRestoreTrue()
        Try
            Dim sKey As Integer
            sKey = 0
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SystemRestore", True)
            key.SetValue("DisableSR", sKey)
            key.Close()

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Makes sure HKCU Policies\System exists, then reads NoDispCPL into an Integer. An absent
    ''' value gives 0, so the result is 0 or 1, and Nothing appears only when the open or the
    ''' conversion fails. "SOFTWARE" in capitals names the same key as "Software".
    ''' </summary>
    Public Function readDispCPL()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try
            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True)
            Dim sKey As Integer = key2.GetValue("NoDispCPL")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 0 to the HKCU value, so readDispCPL afterwards returns 0, the same result as an
    ''' absent value.
    ''' </summary>
    Public Function writeDispCPLFalse()
        Try
            Dim sKey As Integer = 0
            Try
                Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key2.CreateSubKey("System")
            Catch ex As Exception
            End Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True)
            key.SetValue("NoDispCPL", sKey)
            key.Close()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 1 after the same key creation, so readDispCPL then returns 1.
    ''' </summary>
    Public Function writeDispCPLTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key2.CreateSubKey("System")
            Catch ex As Exception
            End Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True)
            key.SetValue("NoDispCPL", sKey)
            key.Close()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads NoDispCPL from HKLM first, then from HKCU, and returns only the HKCU result because
    ''' sKey is overwritten. The HKLM read still matters: if that key cannot be opened, the function
    ''' fails there and returns Nothing without reading HKCU. A missing HKCU value gives 0.
    ''' </summary>
    Public Function readDispCPLAll() 'Liest den Wert NoDispCPL aus der Registry
        Try

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True) 'Öffnet Taste mit Rechteänderung


            Dim sKey As Integer = key.GetValue("NoDispCPL") 'Öffnet SubKey  NoDispCPL
            key.Close() 'Schliesst Taste

            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True) 'Öffnet 2. Taste mit Rechteänderung
            sKey = key.GetValue("NoDispCPL")
            key.Close()

            Return (sKey) 'Rückgabe von sKey

        Catch ex As Exception  'Fehler

        End Try
    End Function

    ''' <summary>
    ''' Makes sure HKLM Policies\System exists and writes NoDispCPL = 0 there. It then reads the
    ''' HKCU value and returns it as a String, so the result reports the per-user setting, not the
    ''' one just written. For example, after writeDispCPLTrue it returns "1" although HKLM now holds
    ''' 0.
    ''' </summary>
    Public Function writeDispCPLFalseAll() 'Schreibt Wert NoDispCPL in Registry
        Try

            Dim sKey As Integer 'Variable

            sKey = 0 'Wert auf 0 setzen
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True) 'Öffnet Taste mit Rechteänderung
            Try
                key.CreateSubKey("System") 'Erstellt SubTaste System
            Catch ex As Exception 'Fehler
            End Try
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True) 'Öffnet SubTaste System
            ' The HKLM handle is closed before the variable is reused for the HKCU key.
            key.SetValue("NoDispCPL", sKey) 'Erstellt NoDispCPL und ... nummer
            key.Close() 'Schliesst Taste

            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True)
            Dim s01 As String = key.GetValue("NoDispCPL")
            key.Close()
            Return (s01)
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Performs the same key creation and HKLM write as writeDispCPLFalseAll, with the value 1. It
    ''' does not read HKCU back, so it returns Nothing on every path.
    ''' </summary>
    Public Function writeDispCPLTrueAll() 'Schreibt Wert NoDispCPL in Registry
        Try
            Dim sKey As Integer 'Variable

            sKey = 1 'Wert auf 1 setzen
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True) 'Öffnet Taste mit Rechteänderung
            Try
                key.CreateSubKey("System") 'Erstellt SubTaste System
            Catch ex As Exception 'Fehler
            End Try
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True) 'Öffnet SubTaste System
            key.SetValue("NoDispCPL", sKey) 'Erstellt NoDispCPL und ... nummer
            key.Close() 'Schliesst Taste

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Reads NoAddRemovePrograms from HKLM Policies\UnInstall as an Integer without creating the
    ''' key. A missing value gives 0; a missing key gives Nothing.
    ''' </summary>
    Public Function readSoftwareLAll() 'Liest den Wert NoAddRemovePrograms aus der Registry
        Try

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\UnInstall", True) 'Öffnet Taste mit Rechteänderung


            Dim sKey As Integer = key.GetValue("NoAddRemovePrograms")
            Return (sKey)

        Catch ex As Exception  'Fehler

        End Try
    End Function

    ''' <summary>
    ''' Makes sure HKLM Policies\UnInstall exists, then writes DWORD 0, which readSoftwareLAll
    ''' cannot tell apart from an absent value.
    ''' </summary>
    Public Function writeSoftwareFalseAll() 'Schreibt Wert NoAddRemovePrograms in Registry
        Try

            Dim sKey As Integer 'Variable

            sKey = 0 'Wert auf 0 setzen
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True) 'Öffnet Taste mit Rechteänderung
                key.CreateSubKey("UnInstall") 'Erstellt SubTaste UnInstall
            Catch ex As Exception 'Fehler
            End Try
            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\UnInstall", True) 'Öffnet SubTaste UnInstall
            key2.SetValue("NoAddRemovePrograms", sKey) 'Erstellt NoAddRemovePrograms und ... nummer
            key2.Close() 'Schliesst Taste

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Writes DWORD 1 after the same key creation, so readSoftwareLAll then returns 1.
    ''' </summary>
    Public Function writeSoftwareTrueAll() 'Schreibt Wert NoAddRemovePrograms in Registry
        Try
            Dim sKey As Integer 'Variable

            sKey = 1 'Wert auf 1 setzen
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True) 'Öffnet Taste mit Rechteänderung
                key.CreateSubKey("UnInstall") 'Erstellt SubTaste UnInstall
            Catch ex As Exception 'Fehler
            End Try


            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\UnInstall", True) 'Öffnet SubTaste UnInstall
            key2.SetValue("NoAddRemovePrograms", sKey) 'Erstellt NoAddRemovePrograms und ... nummer
            key2.Close() 'Schliesst Taste

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Creates HKLM Policies\Explorer if absent, then returns NoDeletePrinter as an Integer: 0 when
    ''' absent or written as 0, 1 after writeNoDeletePrinterTrueAll.
    ''' </summary>
    Public Function readNoDeletePrinterLAll()
        Try
            Try
                Dim kkey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True)
                kkey.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try


            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As Integer = key.GetValue("NoDeletePrinter")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 0 instead of deleting, so the value stays present after this call.
    ''' </summary>
    Public Function writeNoDeletePrinterFalseAll()
        Try
            Dim sKey As Integer
            sKey = 0

            Try
                Dim kkey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True)
                kkey.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.SetValue("NoDeletePrinter", sKey)
            key.Close()


        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 1 after making sure HKLM Policies\Explorer exists.
    ''' </summary>
    Public Function writeNoDeletePrinterTrueAll()
        Try
            Dim sKey As Integer
            sKey = 1

            Try
                Dim kkey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True)
                kkey.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.SetValue("NoDeletePrinter", sKey)
            key.Close()


        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as readNoDeletePrinterLAll, for NoAddPrinter. The mixed-case path names the
    ''' same key as the upper-case one used by the writers.
    ''' </summary>
    Public Function readNoAddPrinterLAll()
        Try
            Try
                Dim kkey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True)
                kkey.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As Integer = key.GetValue("NoAddPrinter")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Unlike writeNoDeletePrinterFalseAll, this removes NoAddPrinter instead of writing 0;
    ''' readNoAddPrinterLAll returns 0 either way. When the value is already missing, DeleteValue
    ''' throws, the outer Catch swallows it, and Close is not reached.
    ''' </summary>
    Public Function writeNoAddPrinterFalseAll()
        Try
            Dim sKey As Integer
            sKey = 0

            Try
                Dim kkey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True)
                kkey.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.DeleteValue("NoAddPrinter")
            key.Close()


        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Writes NoAddPrinter as DWORD 1 after making sure the HKLM Explorer policy key exists.
    ''' </summary>
    Public Function writeNoAddPrinterTrueAll()
        Try
            Dim sKey As Integer
            sKey = 1
            Try
                Dim kkey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies", True)
                kkey.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.SetValue("NoAddPrinter", sKey)
            key.Close()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads UseGlobalSettings under HKLM Explorer\BitBucket as an Integer: 0 when absent, Nothing
    ''' when the key cannot be opened. Neither this reader nor the BitBucket writers below create
    ''' the key, so those writers store nothing when BitBucket is missing.
    ''' </summary>
    Public Function readNoBitBucketLAll()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\BitBucket", True)
            Dim sKey As Integer = key.GetValue("UseGlobalSettings")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 0 to UseGlobalSettings and closes the key.
    ''' </summary>
    Public Function writeNoBitBucketFalseAll()
        Try
            Dim sKey As Integer
            sKey = 0
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\BitBucket", True)
            key.SetValue("UseGlobalSettings", sKey)
            key.Close()

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 1 to UseGlobalSettings, so readNoBitBucketLAll then returns 1.
    ''' </summary>
    Public Function writeNoBitBucketTrueAll()
        Try
            Dim sKey As Integer
            sKey = 1
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\BitBucket", True)
            key.SetValue("UseGlobalSettings", sKey)
            key.Close()
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Reads NukeOnDelete from the same BitBucket key as an Integer; 0 when absent.
    ''' </summary>
    Public Function readNukeOnDeleteLAll()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\BitBucket", True)
            Dim sKey As Integer = key.GetValue("NukeOnDelete")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes NukeOnDelete as DWORD 0 rather than deleting it.
    ''' </summary>
    Public Function writeNukeOnDeleteFalseAll()
        Try
            Dim sKey As Integer
            sKey = 0

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\BitBucket", True)
            key.SetValue("NukeOnDelete", sKey)
            key.Close()


        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes NukeOnDelete as DWORD 1; readNukeOnDeleteLAll then returns 1.
    ''' </summary>
    Public Function writeNukeOnDeleteTrueAll()
        Try
            Dim sKey As Integer
            sKey = 1

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\BitBucket", True)
            key.SetValue("NukeOnDelete", sKey)
            key.Close()


        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads Percent as an Integer. A missing value also gives 0, so 0 does not show that a zero
    ''' size was stored.
    ''' </summary>
    Public Function readBitBucketSize()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\BitBucket", True)
            Dim sKey As Integer = key.GetValue("Percent")

            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Asks the user through a modal InputBox prefilled with "15". The reply is converted to
    ''' Integer on assignment: "20" stores DWORD 20, while Cancel or an empty reply gives "", whose
    ''' conversion throws, so nothing is written. A non-numeric reply also writes nothing. No range
    ''' check is made, so "250" would be stored as 250.
    ''' </summary>
    Public Function writeBitBucketSize()
        Try
            Dim sPercent As Integer = InputBox("Bitte geben Sie an, wie gross (in Prozent) der Papierkorb sein soll", "Papierkorb", "15")
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\BitBucket", True)
            key.SetValue("Percent", sPercent)
            key.Close()

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads HomePage under HKCU Policies Internet Explorer\Control Panel as an Integer: 0 when
    ''' absent, Nothing when the key is missing.
    ''' </summary>
    Public Function readHomePageLAll()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Policies\Microsoft\Internet Explorer\Control Panel", True)
            Dim sKey As Integer = key.GetValue("HomePage")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' CreateSubKey with the two-level relative path creates both Internet Explorer and Control
    ''' Panel in one call. The value written is DWORD 0, so readHomePageLAll returns 0 whether this
    ''' ran or not.
    ''' </summary>
    Public Function writeNoHomePageFalseAll() 'Schreibt Wert HomePage in Registry
        Try

            Dim sKey As Integer 'Variable

            sKey = 0 'Wert auf 0 setzen

            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Policies\Microsoft", True) 'Öffnet Taste mit Rechteänderung
            Try
                key.CreateSubKey("Internet Explorer\Control Panel") 'Erstellt SubTaste Control Panel
                key.Close() 'Schliesst Taste
            Catch ex As Exception 'Fehler
            End Try
            ' If Software\Policies\Microsoft is missing, the earlier open returned Nothing and
            ' CreateSubKey failed silently. This open then returns Nothing, and the outer Try ends
            ' the function without writing.
            key = Registry.CurrentUser.OpenSubKey("Software\Policies\Microsoft\Internet Explorer\Control Panel", True) 'Öffnet SubTaste Control Panel
            key.SetValue("HomePage", sKey) 'Erstellt HomePage und ... nummer
            key.Close() 'Schliesst Taste


        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Same key creation as writeNoHomePageFalseAll, then HomePage = 1 as a DWORD, which
    ''' readHomePageLAll reports as 1.
    ''' </summary>
    Public Function writeNoHomePageTrueAll() 'Schreibt Wert HomePage in Registry
        Try

            Dim sKey As Integer 'Variable

            sKey = 1 'Wert auf 1 setzen

            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Policies\Microsoft", True) 'Öffnet Taste mit Rechteänderung
            Try
                key.CreateSubKey("Internet Explorer\Control Panel") 'Erstellt SubTaste Control Panel
            Catch ex As Exception 'Fehler
            End Try


            key = Registry.CurrentUser.OpenSubKey("Software\Policies\Microsoft\Internet Explorer\Control Panel", True) 'Öffnet SubTaste Control Panel
            key.SetValue("HomePage", sKey) 'Erstellt HomePage und ... nummer
            key.Close() 'Schliesst Taste

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Reads "Start Page" from HKCU Internet Explorer\Main as a String; Nothing when absent.
    ''' </summary>
    Public Function readStartPage()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\Main", True)
            Dim sKey As String = key.GetValue("Start Page")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Prompts for the new start page with a sample default. The text is stored exactly as typed.
    ''' When the user cancels, InputBox returns an empty string, which is written too because
    ''' assigning "" to a String does not throw. Returns the stored text, or Nothing if the key
    ''' could not be opened.
    ''' </summary>
    Public Function writeStartPage()
        Try
            Dim s01 As String = InputBox("Bitte geben Sie die neue Startseite an", "Internet Explorer", "www.startseite.example")
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\Main", True)
            key.SetValue("Start Page", s01)
            key.Close()
            Return (s01)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads ProgramFilesDir from HKLM CurrentVersion as a String.
    ''' </summary>
    Public Function readInstall()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)

            Dim spfad As String = key.GetValue("ProgramFilesDir")
            Return (spfad)

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Stores Pfad as given, with no path check, and returns Nothing on every path. A Nothing
    ''' argument makes SetValue throw, which is swallowed, so nothing changes.
    ''' </summary>
    Public Function writeInstall(ByVal Pfad As String)
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
            key.SetValue("ProgramFilesDir", Pfad)
            key.Close()

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads NtfsDisable8dot3NameCreation as an Integer. The mixed capitals in the path do not
    ''' matter because registry paths ignore case.
    ''' </summary>
    Public Function read83LAll()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SYstem\CurrentControlSet\Control\FileSystem", True)
            Dim sKey As Integer = key.GetValue("NtfsDisable8dot3NameCreation")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 0 to the value read by read83LAll.
    ''' </summary>
    Public Function write83FalseAll()
        Try
            Dim sKey As Integer
            sKey = 0


            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SYstem\CurrentControlSet\Control\FileSystem", True)
            key.SetValue("NtfsDisable8dot3NameCreation", sKey)
            key.Close()


        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Writes DWORD 1 to the same value, so read83LAll then returns 1.
    ''' </summary>
    Public Function write83TrueAll()
        Try
            Dim sKey As Integer
            sKey = 1


            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SYstem\CurrentControlSet\Control\FileSystem", True)
            key.SetValue("NtfsDisable8dot3NameCreation", sKey)
            key.Close()


        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates HKLM CurrentVersion\Explorer if needed, then reads AlwaysUnloadDLL as an Integer: 1
    ''' after unloadDLLTrue, 0 when absent.
    ''' </summary>
    Public Function readDLL()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer", True)
            Dim sKey As Integer = key2.GetValue("AlwaysUnloadDLL")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Deletes AlwaysUnloadDLL. If it is already missing, DeleteValue throws, the exception is
    ''' swallowed, and Close is not reached.
    ''' </summary>
    Public Function unloadDLLFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer", True)
            key2.DeleteValue("AlwaysUnloadDLL")
            key2.Close()
        Catch ex As Exception
        End Try

    End Function

    Public Function unloadDLLTrue()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer", True)
            ' The literal 1 is an Integer, so SetValue stores a DWORD.
            key2.SetValue("AlwaysUnloadDLL", 1)
            key2.Close()
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Returns the US-UPDATE entry from the application's appSettings, or Nothing when that entry
    ''' is missing. There is no Try here, so any exception from reading the configuration reaches
    ''' the caller, unlike in the registry readers.
    ''' </summary>
    Public Function readUpdateUS()
        Dim sKey As String = ConfigurationSettings.AppSettings.Get("US-UPDATE")
        Return (sKey)
    End Function

    ''' <summary>
    ''' Same as readUpdateUS for the GER-UPDATE entry.
    ''' </summary>
    Public Function readUpdateGER()
        Dim sKey As String = ConfigurationSettings.AppSettings.Get("GER-UPDATE")
        Return (sKey)
    End Function

    ''' <summary>
    ''' Same as readUpdateUS for the ServicePacks entry.
    ''' </summary>
    Public Function readServicePacks()
        Dim sKey As String = ConfigurationSettings.AppSettings.Get("ServicePacks")
        Return (sKey)
    End Function

    ''' <summary>
    ''' Makes sure HKLM Policies\Explorer exists (the lower-case "policies" names the same key),
    ''' then returns NoTrayContextMenu as a String: "1" after writeTrayTrue, Nothing after
    ''' writeTryFalse.
    ''' </summary>
    Public Function readTray()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\policies\Explorer", True)
            Dim sKey As String = key2.GetValue("NoTrayContextMenu")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Removes NoTrayContextMenu; when the value is already missing, the exception is swallowed.
    ''' </summary>
    Public Function writeTryFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\policies\Explorer", True)
            key2.DeleteValue("NoTrayContextMenu")
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Stores the text "1" as a string value, unlike most policy writers in this module, which
    ''' store DWORDs.
    ''' </summary>
    Public Function writeTrayTrue()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\policies\Explorer", True)
            key2.SetValue("NoTrayContextMenu", "1")
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates HKLM Explorer\Advanced if absent, then returns SeparateProcess as a String; the
    ''' DWORD written by writeExTrue reads back as "1".
    ''' </summary>
    Public Function readProcessEx()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            Dim sKey As String = key2.GetValue("SeparateProcess")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Deletes SeparateProcess after making sure the Advanced key exists.
    ''' </summary>
    Public Function writeExFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            key2.DeleteValue("SeparateProcess")
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes SeparateProcess as DWORD 1.
    ''' </summary>
    Public Function writeExTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            key2.SetValue("SeparateProcess", sKey)
        Catch ex As Exception
        End Try

    End Function

    'Volles kontrollverlust

    Public Function readtaskmanager()
        ' Makes sure HKCU Policies\System exists, then returns DisableTaskMgr as a String: "1"
        ' after writeTMTrue, Nothing after writeTMFalse has removed it.
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            Dim sKey As String = key2.GetValue("DisableTaskMgr")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Removes DisableTaskMgr; a missing value makes DeleteValue throw, which is swallowed.
    ''' </summary>
    Public Function writeTMFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            key2.DeleteValue("DisableTaskMgr")
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Writes DisableTaskMgr as DWORD 1 after making sure the System policy key exists.
    ''' </summary>
    Public Function writeTMTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            key2.SetValue("DisableTaskMgr", sKey)
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as readtaskmanager, for DisableLockWorkstation: "1" after writeLockTrue,
    ''' Nothing when absent.
    ''' </summary>
    Public Function readLock()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            Dim sKey As String = key2.GetValue("DisableLockWorkstation")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Removes DisableLockWorkstation; the error for a missing value is swallowed.
    ''' </summary>
    Public Function writeLockFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            key2.DeleteValue("DisableLockWorkstation")
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Writes DisableLockWorkstation as DWORD 1.
    ''' </summary>
    Public Function writeLockTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            key2.SetValue("DisableLockWorkstation", sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates HKCU Policies\Explorer if needed and returns DisablePersonalDirChange as a String,
    ''' Nothing when absent.
    ''' </summary>
    Public Function readOwnFiles()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As String = key2.GetValue("DisablePersonalDirChange")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Deletes DisablePersonalDirChange; a missing value ends silently.
    ''' </summary>
    Public Function writeOwnFilesFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.DeleteValue("DisablePersonalDirChange")
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes DisablePersonalDirChange as DWORD 1.
    ''' </summary>
    Public Function writeOwnFilesTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.SetValue("DisablePersonalDirChange", sKey)
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Same pattern for NoPropertiesMyComputer: "1" after writeMyCompTrue, Nothing after
    ''' writeMyCompFalse.
    ''' </summary>
    Public Function readMyComp()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As String = key2.GetValue("NoPropertiesMyComputer")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Deletes NoPropertiesMyComputer after making sure the Explorer policy key exists.
    ''' </summary>
    Public Function writeMyCompFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.DeleteValue("NoPropertiesMyComputer")
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Writes NoPropertiesMyComputer as DWORD 1.
    ''' </summary>
    Public Function writeMyCompTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.SetValue("NoPropertiesMyComputer", sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads the same NoClose value as readNoClose, with the same key creation, so the two
    ''' functions return the same result.
    ''' </summary>
    Public Function readShutdown()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As String = key2.GetValue("NoClose")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Deletes NoClose, with the same effect as writeNoCloseTrue.
    ''' </summary>
    Public Function writeShutdownFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.DeleteValue("NoClose")
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Writes NoClose as DWORD 1, whereas writeNoCloseFalse writes the text "1". Both read back as
    ''' "1" through the String readers.
    ''' </summary>
    Public Function writeShutdownTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.SetValue("NoClose", sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates HKCU Policies\Explorer if needed and returns NoSetFolders as a String, Nothing when
    ''' absent.
    ''' </summary>
    Public Function readSetFolders()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As String = key2.GetValue("NoSetFolders")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Deletes NoSetFolders; a missing value ends silently.
    ''' </summary>
    Public Function writeSetFoldersFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.DeleteValue("NoSetFolders")
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes NoSetFolders as DWORD 1.
    ''' </summary>
    Public Function writeSetFoldersTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key2.SetValue("NoSetFolders", sKey)
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Creates HKCU CurrentVersion\Explorer and then Explorer\Advanced, in that order. The second
    ''' open returns Nothing unless Explorer exists, so the parent must come first. Then reads
    ''' Hidden as a String: "2" or "1" after the writers below, Nothing when absent.
    ''' </summary>
    Public Function readFolderOptionsHidden()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try


            Dim key3 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            Dim sKey As String = key3.GetValue("Hidden")
            Return (sKey)

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Stores Hidden = 2 as a DWORD, and writeFolderOptionsHiddenTrue stores 1. Neither writer
    ''' deletes the value, so once either has run the value is always present.
    ''' </summary>
    Public Function writeFolderOptionsHiddenFalse()
        Try
            Dim sKey As Integer = 2
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try


            Dim key3 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            key3.SetValue("Hidden", sKey)
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Same two-level key creation as writeFolderOptionsHiddenFalse, storing Hidden = 1.
    ''' </summary>
    Public Function writeFolderOptionsHiddenTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try

            Dim key3 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            key3.SetValue("Hidden", sKey)
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Same two-level key creation as readFolderOptionsHidden, then returns ShowSuperHidden as a
    ''' String.
    ''' </summary>
    Public Function readFolderOptionsSuperHidden()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try


            Dim key3 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            Dim sKey As String = key3.GetValue("ShowSuperHidden")
            Return (sKey)

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Stores ShowSuperHidden = 1, and the True variant stores 0, so here the "False" writer stores
    ''' the non-zero value. readFolderOptionsSuperHidden reports "1" and "0" respectively.
    ''' </summary>
    Public Function writeFolderOptionsSuperHiddenFalse()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try


            Dim key3 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            key3.SetValue("ShowSuperHidden", sKey)
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Stores ShowSuperHidden = 0 after the same key creation.
    ''' </summary>
    Public Function writeFolderOptionsSuperHiddenTrue()
        Try
            Dim sKey As Integer = 0
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", True)
                key.CreateSubKey("Explorer")
            Catch ex As Exception
            End Try

            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer", True)
                key.CreateSubKey("Advanced")
            Catch ex As Exception
            End Try

            Dim key3 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            key3.SetValue("ShowSuperHidden", sKey)
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Reads NoFolderOptions from HKCU Policies\Explorer without creating that key first. Where the
    ''' key does not yet exist, the result is Nothing, the same as an absent value.
    ''' </summary>
    Public Function readNoFolderOptions()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As String = key.GetValue("NoFolderOptions")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Removes NoFolderOptions and returns Nothing on every path because sKey is never assigned.
    ''' </summary>
    Public Function writeNoFolderOptionsFalse()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.DeleteValue("NoFolderOptions")
            Dim sKey As String
            Return (sKey)

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 1 but, unlike most policy writers here, does not create Policies\Explorer
    ''' first. If that key is missing, the open returns Nothing and nothing is written. Calling a
    ''' function that creates the key, such as readShutdown, beforehand makes this write succeed.
    ''' </summary>
    Public Function writeNoFolderOptionsTrue()
        Try
            Dim sKey As Integer = 1
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.SetValue("NoFolderOptions", sKey)

        Catch ex As Exception
        End Try
    End Function

    'Versteckmaffia#

    Public Function readNoManage()
        ' Reads NoManageMyComputerVerb as a String without creating the key first, so a missing
        ' key and an absent value both give Nothing.
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            Dim sKey As String = key.GetValue("NoManageMyComputerVerb")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Deletes NoManageMyComputerVerb and always returns Nothing.
    ''' </summary>
    Public Function writeNoManageFalse()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.DeleteValue("NoManageMyComputerVerb")
            Dim sKey As String
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 1 without creating Policies\Explorer, so it succeeds only when that key already
    ''' exists.
    ''' </summary>
    Public Function writeNoManageTrue()
        Try
            Dim sKey As Integer = 1
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.SetValue("NoManageMyComputerVerb", sKey)

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Creates HKCU Policies\System if missing, then returns the value as a String: "1" after
    ''' writeNoRegistryTrue, Nothing once it has been removed.
    ''' </summary>
    Public Function readNoRegistry() 'Liest den Wert DisableRegistryTools aus der Registry
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            Dim sKey As String = key2.GetValue("DisableRegistryTools")
            Return (sKey)
        Catch ex As Exception
        End Try


    End Function


    ''' <summary>
    ''' If DisableRegistryTools is already absent, DeleteValue throws and the Catch ends the call
    ''' without any change.
    ''' </summary>
    Public Function writeNoRegistryFalse() 'Löscht den Wert DisableRegistryTools
        Try

            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            key2.DeleteValue("DisableRegistryTools")
        Catch ex As Exception
        End Try

    End Function


    ''' <summary>
    ''' The DWORD 1 is written only after the inner Try has made sure Policies\System exists.
    ''' </summary>
    Public Function writeNoRegistryTrue() 'Erstellt eine Registrytaste DisableRegistryTools und setzt diese auf 1
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies", True)
                key.CreateSubKey("System")
            Catch ex As Exception
            End Try

            Dim key3 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System", True)
            key3.SetValue("DisableRegistryTools", sKey)
        Catch ex As Exception
        End Try


    End Function

#End Region
#Region "TEMP Dateien schneller löschen"
    ''' <summary>
    ''' Reads ClearPageFileAtShutdown from HKLM Memory Management as a String, "0" or "1" after the
    ''' writers below.
    ''' </summary>
    Public Function readPagefile()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            Dim sKey As String = key.GetValue("ClearPageFileAtShutdown")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes DWORD 0 rather than deleting, so the value stays present.
    ''' </summary>
    Public Function writePagefileFalse()
        Try
            Dim sKey As Integer
            sKey = 0

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.SetValue("ClearPageFileAtShutdown", sKey)

        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Writes ClearPageFileAtShutdown as DWORD 1.
    ''' </summary>
    Public Function writePagefileTrue()
        Try
            Dim sKey As Integer = 1

            Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Control\Session Manager\Memory Management", True)
            key.SetValue("ClearPageFileAtShutdown", sKey)

        Catch ex As Exception
        End Try
    End Function

#End Region
#Region "Scipte aktivieren oder deaktivieren"
    ''' <summary>
    ''' Reads TrustPolicy from HKCU Windows Script Host\Settings as a String: "0", "1" or "2" after
    ''' one of the three writers, Nothing when absent.
    ''' </summary>
    Public Function readScipte()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows Script Host\Settings", True)
            Dim sKey As String = key.GetValue("TrustPolicy")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' The three writeScripte functions differ only in the DWORD they store: 0, 1 or 2. Each first
    ''' creates Settings under Windows Script Host. If Windows Script Host itself is missing, that
    ''' step fails silently and so does the write.
    ''' </summary>
    Public Function writeScripte0()
        Try
            Dim sKey As Integer
            sKey = 0
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows Script Host", True)
                key.CreateSubKey("Settings")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows Script Host\Settings", True)
            key2.SetValue("TrustPolicy", sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Stores TrustPolicy = 1 after the same Settings creation.
    ''' </summary>
    Public Function writeScripte1()
        Try
            Dim sKey As Integer
            sKey = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows Script Host", True)
                key.CreateSubKey("Settings")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows Script Host\Settings", True)
            key2.SetValue("TrustPolicy", sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Stores TrustPolicy = 2 after the same Settings creation.
    ''' </summary>
    Public Function writeScripte2()
        Try
            Dim sKey As Integer
            sKey = 2
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows Script Host", True)
                key.CreateSubKey("Settings")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows Script Host\Settings", True)
            key2.SetValue("TrustPolicy", sKey)

        Catch ex As Exception
        End Try
    End Function
#End Region
#Region "EFS Deaktivieren"
    ''' <summary>
    ''' Creates the subkey as "Efs" and then opens it as "EFS"; key names ignore case, so both name
    ''' the same key. Returns EfsConfiguration as a String, "1" after writeEFSTrue and Nothing when
    ''' absent.
    ''' </summary>
    Public Function readEFS()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True)
                key.CreateSubKey("Efs")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion\EFS", True)
            Dim sKey As String = key2.GetValue("EfsConfiguration")
            Return (sKey)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Deletes EfsConfiguration after making sure the Efs key exists; the error for a missing value
    ''' is swallowed.
    ''' </summary>
    Public Function writeEFSFalse()
        Try
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True)
                key.CreateSubKey("Efs")
            Catch ex As Exception
            End Try

            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion\EFS", True)
            key2.DeleteValue("EfsConfiguration")

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes EfsConfiguration as DWORD 1.
    ''' </summary>
    Public Function writeEFSTrue()
        Try
            Dim sKey As Integer = 1
            Try
                Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True)
                key.CreateSubKey("Efs")
            Catch ex As Exception
            End Try
            Dim key2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion\EFS", True)
            key2.SetValue("EfsConfiguration", sKey)

        Catch ex As Exception
        End Try
    End Function

#End Region
#Region "Settings Untermenü"
    ''' <summary>
    ''' Returns the licence-key entry from appSettings, or Nothing when it is missing.
    ''' </summary>
    Public Function readGoogleLic()
        Try
            Dim sKey As String = ConfigurationSettings.AppSettings.Get("GoogleLicKey")
            Return (sKey)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads ForceCopyAclwithFile from HKCU Policies\Explorer as a String and closes the key before
    ''' returning. The key is not created first, so a missing key gives Nothing.
    ''' </summary>
    Public Function ReadCopyWithAcls()
        Dim key As Microsoft.Win32.RegistryKey
        Dim sCopyAcl As String
        Try
            key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            sCopyAcl = key.GetValue("ForceCopyAclwithFile")
            key.Close()
            Return (sCopyAcl)

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Writes DWORD 1. If Policies\Explorer does not exist yet, the open returns Nothing, nothing
    ''' is written, and no error reaches the caller.
    ''' </summary>
    Public Function CopyWithAcls()
        Dim key As Microsoft.Win32.RegistryKey
        Dim sCopyAcl As Integer = 1
        Try
            key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.SetValue("ForceCopyAclwithFile", sCopyAcl)
            key.Close()
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Removes ForceCopyAclwithFile, so ReadCopyWithAcls then returns Nothing. A missing value ends
    ''' silently, without reaching Close.
    ''' </summary>
    Public Function CopyWithOutAcls()
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
            key.DeleteValue("ForceCopyAclwithFile")
            key.Close()
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Returns the StartView entry from appSettings, or Nothing when it is missing.
    ''' </summary>
    Public Function readSettingsView()
        Dim sStartView As String
        Try
            sStartView = ConfigurationSettings.AppSettings.Get("StartView")
            Return (sStartView)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the AutoEnd entry from appSettings, or Nothing when it is missing.
    ''' </summary>
    Public Function readSettingsAutoEnd()
        Dim sStartView As String
        Try
            sStartView = ConfigurationSettings.AppSettings.Get("AutoEnd")
            Return (sStartView)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Stores sResolution as the string value SRes under HKLM Software\C2219S3S\SV10PK. The path is
    ''' built in two steps, each in its own Try and each closing its parent, so the tree exists
    ''' before the final open. The function is declared As String but has no Return, so it always
    ''' yields Nothing; readScreenRes shows whether the write took effect.
    ''' </summary>
    Public Function writeScreenRes(ByVal sResolution As String) As String
        Try
            Dim sKey As String = sResolution
            Dim key As Microsoft.Win32.RegistryKey
            Try
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
                key.CreateSubKey("C2219S3S")
                key.Close()
            Catch ex As Exception

            End Try

            Try
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S", True)
                key.CreateSubKey("SV10PK")
                key.Close()
            Catch ex As Exception
            End Try


            ' If the tree could not be created, this open returns Nothing, and the outer Try
            ' swallows the resulting exception, so nothing is stored.
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S\SV10PK", True)
            key.SetValue("SRes", sKey)
            key.Close()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads the value written as SRes; "sRes" matches because value names ignore case. Only "1280"
    ''' and "1024" are passed through. Any other text, an absent value or an unreadable key returns
    ''' Nothing; for example, a stored "800" returns Nothing.
    ''' </summary>
    Public Function readScreenRes() As String
        Dim key As Microsoft.Win32.RegistryKey
        Dim sKey As String
        Try
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S\SV10PK", True)
            sKey = key.GetValue("sRes")
            Select Case sKey
                Case "1280"
                    Return "1280"
                Case "1024"
                    Return "1024"
            End Select

        Catch ex As Exception
        Finally
            ' Finally runs on every exit, including the Returns inside the Select Case, so the
            ' handle is closed in each case. key is Nothing when the open failed, which the check
            ' guards.
            If Not key Is Nothing Then key.Close()

        End Try
    End Function

    ''' <summary>
    ''' Uses the same two-step tree creation as writeScreenRes and stores the argument unchanged as
    ''' CSRes. A "YES" is stored as typed, and readChangeScreenRes lower-cases it when reading.
    ''' Returns Nothing on every path.
    ''' </summary>
    Public Function writeChangeScreenRes(ByVal ChangeResolution As String) As String
        Try
            Dim sKey As String = ChangeResolution
            Dim key As Microsoft.Win32.RegistryKey
            Try
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
                key.CreateSubKey("C2219S3S")
                key.Close()
            Catch ex As Exception

            End Try


            Try
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S", True)
                key.CreateSubKey("SV10PK")
                key.Close()
            Catch ex As Exception

            End Try

            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S\SV10PK", True)
            key.SetValue("CSRes", sKey)
            key.Close()
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Lower-cases CSRes and maps it to "yes" or "no": "Yes" gives "yes", and "maybe" gives "no".
    ''' If the value is absent, ToLower is called on Nothing and throws, so the caller gets Nothing
    ''' rather than "no".
    ''' </summary>
    Public Function readChangeScreenRes() As String
        Dim key As Microsoft.Win32.RegistryKey
        Dim sKey As String
        Try
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S\SV10PK", True)
            sKey = key.GetValue("CSRes")

            Select Case sKey.ToLower
                Case "yes"
                    Return "yes"
                Case "no"
                    Return "no"
                Case Else
                    Return "no"
            End Select
        Catch ex As Exception
        Finally
            If Not key Is Nothing Then key.Close()
        End Try

    End Function
    ''' <summary>
    ''' Applies the same mapping to sShutDown, written by writeSystemShutdown. Only a
    ''' case-insensitive "yes" gives "yes", any other stored text gives "no", and an absent value or
    ''' missing key gives Nothing.
    ''' </summary>
    Public Function ReadSystemShutdown() As String
        Dim key As Microsoft.Win32.RegistryKey
        Dim sKey As String
        Try
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S\SV10PK", True)
            sKey = key.GetValue("sShutDown")

            Select Case sKey.ToLower
                Case "yes"
                    Return "yes"
                Case "no"
                    Return "no"
                Case Else
                    Return "no"
            End Select
        Catch ex As Exception
        Finally
            If Not key Is Nothing Then key.Close()
        End Try
    End Function
    ''' <summary>
    ''' Stores YesOrNo unchanged as sShutDown after building the SV10PK tree. No check against "yes"
    ''' or "no" is made, because ReadSystemShutdown turns every other text into "no".
    ''' </summary>
    Public Function writeSystemShutdown(ByVal YesOrNo As String) As String
        Try
            Dim sKey As String = YesOrNo
            Dim key As Microsoft.Win32.RegistryKey
            Try
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
                key.CreateSubKey("C2219S3S")
                key.Close()
            Catch ex As Exception

            End Try


            Try
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S", True)
                key.CreateSubKey("SV10PK")
                key.Close()
            Catch ex As Exception

            End Try

            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S\SV10PK", True)
            key.SetValue("sShutDown", sKey)
            key.Close()
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Stores spath unchanged as DBBPath after the same two-step tree creation, returning Nothing
    ''' on every path.
    ''' </summary>
    Public Function writeDatabaseBackuppath(ByVal spath As String) As String
        Try
            Dim sKey As String = spath
            Dim key As Microsoft.Win32.RegistryKey
            Try
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
                key.CreateSubKey("C2219S3S")
                key.Close()
            Catch ex As Exception

            End Try


            Try
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S", True)
                key.CreateSubKey("SV10PK")
                key.Close()
            Catch ex As Exception

            End Try

            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S\SV10PK", True)
            key.SetValue("DBBPath", sKey)
            key.Close()
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Closes the key right after reading, then maps an empty value to the text "No Backups
    ''' available". A missing value takes the same branch, because VB string comparison treats
    ''' Nothing as equal to "". When the open itself failed, key is Nothing and the Catch closes
    ''' nothing; the function then returns Nothing.
    ''' </summary>
    Public Function readDatabaseBackupPath() As String
        Dim key As Microsoft.Win32.RegistryKey
        Dim sKey As String
        Try
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\C2219S3S\SV10PK", True)
            sKey = key.GetValue("DBBPath")
            key.Close()
            Select Case sKey
                Case ""
                    Return "No Backups available"
                Case Else
                    Return sKey
            End Select
        Catch ex As Exception
            If Not key Is Nothing Then key.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns the LogDirectory entry from appSettings, Nothing when missing; the readers below
    ''' follow the same rule for their own entries.
    ''' </summary>
    Public Function readSettingsLogDirectory() As String
        Dim sLogDirectory As String
        Try
            sLogDirectory = ConfigurationSettings.AppSettings.Get("LogDirectory")
            Return (sLogDirectory)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the Description entry, or Nothing when it is missing.
    ''' </summary>
    Public Function readSettingsDescription()
        Dim sDesc As String
        Try
            sDesc = ConfigurationSettings.AppSettings.Get("Description")
            Return (sDesc)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the Domain entry, or Nothing when it is missing.
    ''' </summary>
    Public Function readDomain()
        Dim sDomain As String
        Try
            sDomain = ConfigurationSettings.AppSettings.Get("Domain")
            Return (sDomain)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the DiagEMail entry, or Nothing when it is missing.
    ''' </summary>
    Public Function readEMail()
        Dim sSMTP As String
        Try
            sSMTP = ConfigurationSettings.AppSettings.Get("DiagEMail")
            Return (sSMTP)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the Protokollfile entry, or Nothing when it is missing.
    ''' </summary>
    Public Function readSettingsProtokoll()
        Dim sProtokoll As String
        Try
            sProtokoll = ConfigurationSettings.AppSettings.Get("Protokollfile")
            Return (sProtokoll)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the LastUpDate entry as stored text, with no date parsing.
    ''' </summary>
    Public Function LastUPD()
        Dim sprotokoll As String
        Try
            sprotokoll = ConfigurationSettings.AppSettings.Get("LastUpDate")
            Return (sprotokoll)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the Version entry as stored text, or Nothing when it is missing.
    ''' </summary>
    Public Function readVersion()
        Dim Version As String
        Try
            Version = ConfigurationSettings.AppSettings.Get("Version")
            Return (Version)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the WMIC entry, or Nothing when it is missing.
    ''' </summary>
    Public Function WMIC()
        Dim sWMIC As String
        Try
            sWMIC = ConfigurationSettings.AppSettings.Get("WMIC")
            Return (sWMIC)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Builds a Jet OLEDB 4.0 connection string whose Data Source is the path from obsatiaDatabase.
    ''' For example, with the application in C:\App\ and Database set to "data\main.mdb", the result
    ''' is "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=C:\App\data\main.mdb".
    ''' </summary>
    Public Function orangeString() As String ' Connectionstring auf die Datenbank
        Dim svssorangeDatabase As String = obsatiaDatabase()
        Dim orangeUser As String = obsatiaUser()
        Dim orangePassword As String = obsatiaPassword()
        Dim svssorangeString As String

        svssorangeString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & obsatiaDatabase()


        Return svssorangeString
    End Function

    ''' <summary>
    ''' Same form as orangeString, but the Data Source comes from obsatiaMacDatabase, which reads
    ''' the MacDatabase entry.
    ''' </summary>
    Public Function orangeStringMAC() As String ' Connectionstring auf die Datenbank
        Dim svssorangeDatabaseMAC As String = obsatiaDatabase()
        Dim orangeUserMAC As String = obsatiaUser()
        Dim orangePasswordMAC As String = obsatiaPassword()
        Dim svssorangeStringMAC As String

        svssorangeStringMAC = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + obsatiaMacDatabase()
        Return svssorangeStringMAC
    End Function
    ''' <summary>
    ''' Appends the Database entry directly to the application's base directory, with no separator
    ''' inserted, so the entry must be a relative path such as "data.mdb". When the entry is
    ''' missing, &amp; treats Nothing as an empty string and the result is the bare directory.
    ''' </summary>
    Public Function obsatiaDatabase()
        Dim obsatiaOrange As String 'Hole Pfad zur Datenbank
        Dim obsatiaDB As String = ConfigurationSettings.AppSettings.Get("Database")
        obsatiaOrange = System.AppDomain.CurrentDomain.BaseDirectory
        obsatiaOrange &= obsatiaDB

        Return (obsatiaOrange)
    End Function

    ''' <summary>
    ''' Same rule as obsatiaDatabase, for the MacDatabase setting.
    ''' </summary>
    Public Function obsatiaMacDatabase() As String
        Dim obsatiaOrange As String 'Hole Pfad zur Datenbank
        Dim obsatiaDB As String = ConfigurationSettings.AppSettings.Get("MacDatabase")
        obsatiaOrange = System.AppDomain.CurrentDomain.BaseDirectory
        obsatiaOrange &= obsatiaDB

        Return (obsatiaOrange)
    End Function

    ''' <summary>
    ''' Returns the User entry from appSettings, or Nothing when it is missing. There is no Try, so
    ''' configuration errors reach the caller.
    ''' </summary>
    Public Function obsatiaUser()
        Dim sUser As String = ConfigurationSettings.AppSettings.Get("User")
        Return (sUser)
    End Function

    ''' <summary>
    ''' Returns the Password entry from appSettings in the same way as obsatiaUser.
    ''' </summary>
    Public Function obsatiaPassword()
        Dim sPassword As String = ConfigurationSettings.AppSettings.Get("Password")
        Return (sPassword)
    End Function

#End Region
#End Region

End Module
