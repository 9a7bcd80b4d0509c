' Two classes scan every address of a subnet and fill a ListView with one row per address,
' gathering each column in its own stage of worker threads. The first stage starts one GetMACUI
' worker per address. Later stages start one worker per row, and only for rows whose MAC column
' came back non-empty; each worker appends one subitem to its row. Every worker shares the class's
' ThreadCounter and is kept in mcol, and the caller sleeps until the counter catches up with
' mcol's count before it starts the next stage, so subitems arrive in column order. At the end,
' rows without a MAC are marked on the window's thread and the columns are sized.
Imports System.Management
Public Class mainXInterface

    Public subnet As String
    Public listv As ListView
    Public sbar As StatusBar
    Public rtf As RichTextBox
    Public Tree As TreeView
    Public PBAR As ProgressBar
    Public Seperator As String
    ''' <summary>
    ''' Read only between stages, so setting it lets the running stage finish and skips every later
    ''' stage; the final recolouring and column sizing still run.
    ''' </summary>
    Public _StopRequest As Boolean = False
    ''' <summary>
    ''' Shared with every worker; each worker bumps its Tc with Interlocked.Increment when done, as
    ''' modCPU.MainCPUNames does.
    ''' </summary>
    Dim tc As New ThreadCounter
    ''' <summary>
    ''' Class-level loop variable, reused first for the header texts and then for each address from
    ''' the subnet list.
    ''' </summary>
    Dim c As String
    ''' <summary>
    ''' Holds every worker from all stages and is never emptied, so its Count is the running total
    ''' of threads started; each wait compares it with the cumulative Tc, not with a per-stage
    ''' count.
    ''' </summary>
    Dim mcol As New Collection

    ''' <summary>
    ''' Blocks the calling thread in 200 ms sleeps between stages until the last stage has finished,
    ''' then sizes the columns and hides the progress bar.
    ''' </summary>
    Public Sub mainStart()
        GC.Collect()
        Dim subnetList As New GetSubnetList
        Dim ipcol As Collection = subnetList.GetIPListInCollection(subnet)

        sbar.Panels(0).Text = "-"
        listv.Clear()

        sbar.Panels(0).Text = "..Suche Läuft... /...searching..."

        ' Headers follow the order in which the stages append subitems: the IP is the item text,
        ' the MAC comes from the first stage, then host name, CPU, OS, serial, service pack, user
        ' and last boot.
        Dim arr() As String = _
           New String(8) {"  IP-Address   ", " MAC-Address    ", "  System Name  ", "  CPU    ", "  Operating System ", "   Serialnumber   ", "  Servicepack   ", "  Logged In User", " Last Bootup Time"}

        For Each c In arr
            Dim h As New ColumnHeader
            h.Text = c
            h.TextAlign = HorizontalAlignment.Left
            listv.Columns.Add(h)
            listv.FullRowSelect = True
        Next

        sbar.Panels(0).Text = "Suche nach MAC-Adressen..."
        PBAR.Value = 0


        If _StopRequest = False Then
            For Each c In ipcol

                Try
                    ' Maximum is reset on every pass while Value only grows; once Value would pass
                    ' Maximum, the setter throws ArgumentOutOfRangeException, and the empty Catch
                    ' swallows it, so the bar simply stops advancing.
                    PBAR.Maximum = 260
                    PBAR.Value += 1
                Catch ex As Exception

                End Try


                'here we go

                Dim g As New GetMACUI
                g.Seperator = Me.Seperator
                g.IP = c
                ' The item text is the address, so it becomes SubItems(0), which every later stage
                ' reads back as the IP.
                Dim l As New ListViewItem(c)

                With l
                    .ImageIndex = 0
                    .StateImageIndex = 0
                End With

                listv.Items.Add(l)
                ' The worker gets the row itself so it can append its subitem from its own thread.
                g.lvi = l
                g.tc = tc
                mcol.Add(g)
                ' One thread per address, and none is joined; completion is seen only through tc.
                Dim Thread1 As New System.Threading.Thread(AddressOf g.main)
                Thread1.Start()

            Next

            ' Example: 10 addresses give mcol.Count = 10, so this loop exits when Tc reaches 10;
            ' if 4 rows then get a MAC, the hostname stage adds 4 workers and that wait ends at Tc
            ' = 14. Each worker must increment Tc exactly once, on failure too, or this wait never
            ' ends.
            Do While tc.Tc < mcol.Count
                System.Threading.Thread.Sleep(200)
            Loop
            sbar.Panels(0).Text = "Hostnamen werden ermittelt..."
            PBAR.Value = 0
        End If

        If _StopRequest = False Then


            ' An exception anywhere in this stage skips its wait and its status text, but the
            ' later stages still run.
            Try
                For Each lvitem As ListViewItem In listv.Items

                    Try

                        PBAR.Maximum = 860
                        PBAR.Value += 1

                    Catch ex As Exception

                    End Try

                    Dim gi As New modHostName
                    ' Only rows with a non-empty MAC column get a worker; rows without a MAC
                    ' receive no further subitems and are marked later by ChangeColor.
                    If lvitem.SubItems(1).Text.Length > 0 Then
                        gi.IP = lvitem.SubItems(0).Text
                        gi.lvi = lvitem
                        gi.tc = tc
                        mcol.Add(gi)
                        Dim Thread1 As New System.Threading.Thread(AddressOf gi.MainHostNames)
                        Thread1.Start()
                    End If
                Next

                Do While tc.Tc < mcol.Count
                    System.Threading.Thread.Sleep(200)
                Loop
                sbar.Panels(0).Text = "CPU Infos werden ermittelt..."
                PBAR.Value = 0

            Catch ex As Exception

            End Try
        End If

        If _StopRequest = False Then
            For Each lvitem As ListViewItem In listv.Items

                Try

                    PBAR.Maximum = 760
                    PBAR.Value += 1

                Catch ex As Exception

                End Try

                ' modCPU.MainCPUNames, shown below, appends either the CPU name or a fallback text
                ' to the row.
                Dim Mi As New modCPU
                If lvitem.SubItems(1).Text.Length > 0 Then
                    Mi.IP = lvitem.SubItems(0).Text
                    Mi.lvi = lvitem
                    Mi.tc = tc
                    mcol.Add(Mi)
                    Dim Thread1 As New System.Threading.Thread(AddressOf Mi.MainCPUNames)
                    Thread1.Start()
                End If
            Next
            Do While tc.Tc < mcol.Count
                System.Threading.Thread.Sleep(200)
            Loop
        End If


        If _StopRequest = False Then

            sbar.Panels(0).Text = "OS Infos werden ermittelt..."
            PBAR.Value = 0
            For Each lvitem As ListViewItem In listv.Items

                Try

                    PBAR.Maximum = 660
                    PBAR.Value += 1

                Catch ex As Exception

                End Try

                Dim Oi As New modOS
                If lvitem.SubItems(1).Text.Length > 0 Then
                    Oi.IP = lvitem.SubItems(0).Text
                    Oi.lvi = lvitem
                    Oi.tc = tc
                    mcol.Add(Oi)
                    Dim Thread1 As New System.Threading.Thread(AddressOf Oi.MainOSNames)
                    Thread1.Start()
                End If
            Next

            Do While tc.Tc < mcol.Count
                System.Threading.Thread.Sleep(200)
            Loop
            PBAR.Value = 0
            sbar.Panels(0).Text = "Serial Number Infos werden ermittelt..."

        End If


        If _StopRequest = False Then
            For Each lvitem As ListViewItem In listv.Items

                Try

                    PBAR.Maximum = 560
                    PBAR.Value += 1

                Catch ex As Exception

                End Try

                Dim Si As New modSerial
                If lvitem.SubItems(1).Text.Length > 0 Then
                    Si.IP = lvitem.SubItems(0).Text
                    Si.lvi = lvitem
                    Si.tc = tc
                    mcol.Add(Si)
                    Dim Thread1 As New System.Threading.Thread(AddressOf Si.MainSerialNames)
                    Thread1.Start()

                End If
            Next
            Do While tc.Tc < mcol.Count
                System.Threading.Thread.Sleep(200)
            Loop
        End If
        PBAR.Value = 0
        sbar.Panels(0).Text = "Servicepack Infos werden ermittelt..."
        If _StopRequest = False Then
            For Each lvitem As ListViewItem In listv.Items

                Try

                    PBAR.Maximum = 460
                    PBAR.Value += 1

                Catch ex As Exception

                End Try

                Dim CiSD As New modCSD
                If lvitem.SubItems(1).Text.Length > 0 Then
                    CiSD.IP = lvitem.SubItems(0).Text
                    CiSD.lvi = lvitem
                    CiSD.tc = tc
                    mcol.Add(CiSD)
                    Dim Thread1 As New System.Threading.Thread(AddressOf CiSD.MainCSDNames)
                    Thread1.Start()

                End If
            Next

            Do While tc.Tc < mcol.Count
                System.Threading.Thread.Sleep(200)
            Loop
        End If

        If _StopRequest = False Then
            PBAR.Value = 0
            sbar.Panels(0).Text = "User Infos werden ermittelt..."
            For Each lvitem As ListViewItem In listv.Items

                Try

                    PBAR.Maximum = 360
                    PBAR.Value += 1

                Catch ex As Exception

                End Try

                Dim Di As New modNET
                If lvitem.SubItems(1).Text.Length > 0 Then
                    Di.IP = lvitem.SubItems(0).Text
                    Di.lvi = lvitem
                    Di.tc = tc
                    mcol.Add(Di)
                    Dim Thread1 As New System.Threading.Thread(AddressOf Di.MainNETNames)
                    Thread1.Start()

                End If
            Next

            Do While tc.Tc < mcol.Count
                System.Threading.Thread.Sleep(200)
            Loop
        End If

        If _StopRequest = False Then
            PBAR.Value = 0
            sbar.Panels(0).Text = "Letzter Systemstart wird ermittelt..."
            For Each lvitem As ListViewItem In listv.Items

                Try

                    PBAR.Maximum = 260
                    PBAR.Value += 1

                Catch ex As Exception

                End Try

                Dim LB As New modLastBoot
                If lvitem.SubItems(1).Text.Length > 0 Then
                    LB.IP = lvitem.SubItems(0).Text
                    LB.lvi = lvitem
                    LB.tc = tc
                    mcol.Add(LB)
                    Dim Thread1 As New System.Threading.Thread(AddressOf LB.MainLastBoot)
                    Thread1.Start()
                End If
            Next

            Do While tc.Tc < mcol.Count
                System.Threading.Thread.Sleep(200)
            Loop
        End If
        ' Runs once the last stage has finished, so it sees every MAC result.
        ' The window's thread recolours the list: under Mono a list changed or redrawn from two threads at once corrupts the heap.
        listv.Invoke(New MethodInvoker(AddressOf ChangeColor))


        PBAR.Value = 0
        Try


            Dim i As Integer
            For i = 0 To listv.Columns.Count - 1

                ' LVM_SETCOLUMNWIDTH with LVSCW_AUTOSIZE_USEHEADER sizes column i to the wider of
                ' its header and its contents; this runs after every stage, so the widths cover
                ' the final text.
                pelvaLia.API.SendMessage(listv.Handle, pelvaLia.ListViewMsg.LVM_SETCOLUMNWIDTH, i, pelvaLia.ListViewMsg.LVSCW_AUTOSIZE_USEHEADER)

            Next

        Catch ex As Exception

        End Try

        sbar.Panels(0).Text = "-"
        GC.Collect()

        Try
            PBAR.Visible = False

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Runs through Invoke on the list's thread and gives each row with an empty MAC column image
    ''' 1, light steel blue text and a strikeout font; BeginUpdate and EndUpdate make the list
    ''' redraw once for the whole batch.
    ''' </summary>
    Private Sub ChangeColor()
        listv.BeginUpdate()
        For Each lvi As ListViewItem In listv.Items
            If lvi.SubItems(1).Text.Length <= 0 Then
                Try
                    lvi.ImageIndex = 1
                    lvi.ForeColor = Color.LightSteelBlue
                    lvi.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Strikeout)
                Catch ex As Exception

                End Try
            End If
        Next
        listv.EndUpdate()

    End Sub
End Class



''' <summary>
''' The same staged scan with four columns (MAC, host name, then a role from modRole), but with no
''' stop flag and no progress bar; it also logs each address that has a MAC to rtf.
''' </summary>
Public Class mainRoleInterface

    Public subnet As String
    Public listv As ListView
    Public Seperator As String
    Public sbar As StatusBar
    Public rtf As RichTextBox
    Dim tc As New ThreadCounter
    Dim c As String
    Dim mcol As New Collection

    Public Sub mainStart()
        GC.Collect()
        Dim subnetList As New GetSubnetList
        Dim ipcol As Collection = subnetList.GetIPListInCollection(subnet)


        listv.Clear()

        sbar.Panels(0).Text = "..Suche Läuft... /...searching..."
        Dim arr() As String = _
           New String(3) {"    IP-Address   ", "     MAC-Address    ", "   System Name   ", "      Role    "}

        For Each c In arr

            Dim h As New ColumnHeader
            h.Text = c

            h.TextAlign = HorizontalAlignment.Left
            ' These fixed widths are replaced at the end by the autosize messages.
            h.Width = 150
            listv.Columns.Add(h)

        Next

        sbar.Panels(0).Text = "Suche nach MAC-Adressen... / Searching for MAC-Addresses"

        ' Unlike mainXInterface, every address is processed without a stop check.
        For Each c In ipcol


            'here we go

            Dim g As New GetMACUI
            g.Seperator = Me.Seperator
            g.IP = c
            Dim l As New ListViewItem(c)

            With l
                .ImageIndex = 0

            End With

            listv.Items.Add(l)
            g.lvi = l
            g.tc = tc
            mcol.Add(g)
            Dim Thread1 As New System.Threading.Thread(AddressOf g.main)
            Thread1.Start()
        Next
        Do While tc.Tc < mcol.Count
            System.Threading.Thread.Sleep(200)
        Loop
        sbar.Panels(0).Text = "Hostnamen werden ermittelt..."

        For Each lvitem As ListViewItem In listv.Items

            Dim gi As New modHostName
            If lvitem.SubItems(1).Text.Length > 0 Then
                gi.IP = lvitem.SubItems(0).Text
                gi.lvi = lvitem
                gi.tc = tc
                mcol.Add(gi)
                Dim Thread1 As New System.Threading.Thread(AddressOf gi.MainHostNames)
                Thread1.Start()

                ' The line is written as soon as the hostname thread starts, so it uses the MAC
                ' already in the row and not the host name still being looked up; assigning
                ' rtf.Text rebuilds the whole text for every row.
                rtf.Text = rtf.Text & "IP-Adresse:" & gi.IP.ToString & ControlChars.Tab & "  MAC-Adresse:" & lvitem.SubItems(1).Text & ControlChars.CrLf
            End If
        Next
        Do While tc.Tc < mcol.Count
            System.Threading.Thread.Sleep(200)
        Loop

        For Each lvitem As ListViewItem In listv.Items

            ' An exception skips only that row, and because no worker was added for it, the wait
            ' below still balances.
            Try

                Dim Ri As New modRole
                If lvitem.SubItems(1).Text.Length > 0 Then
                    Ri.IP = lvitem.SubItems(0).Text
                    Ri.lvi = lvitem
                    Ri.tc = tc
                    mcol.Add(Ri)
                    Dim Thread1 As New System.Threading.Thread(AddressOf Ri.MainRoleNames)
                    Thread1.Start()
                End If
            Catch ex As Exception

            End Try

        Next

        Do While tc.Tc < mcol.Count
            System.Threading.Thread.Sleep(200)
        Loop

        ' The window's thread recolours the list: under Mono a list changed or redrawn from two threads at once corrupts the heap.
        listv.Invoke(New MethodInvoker(AddressOf ChangeColor))

        Try
            sbar.Panels(0).Text = " "
            Dim i As Integer
            For i = 0 To listv.Columns.Count - 1

                pelvaLia.API.SendMessage(listv.Handle, pelvaLia.ListViewMsg.LVM_SETCOLUMNWIDTH, i, pelvaLia.ListViewMsg.LVSCW_AUTOSIZE_USEHEADER)

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Works like mainXInterface.ChangeColor, except that rows without a MAC turn red.
    ''' </summary>
    Private Sub ChangeColor()

        listv.BeginUpdate()
        For Each lvi As ListViewItem In listv.Items
            If lvi.SubItems(1).Text.Length <= 0 Then
                Try
                    lvi.ImageIndex = 1
                    lvi.ForeColor = Color.Red
                    lvi.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Strikeout)
                Catch ex As Exception

                End Try
            End If
        Next
        listv.EndUpdate()

    End Sub

End Class
