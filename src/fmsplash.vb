' Shows a splash form that decides at load time how the program is licensed, then closes itself on
' a timer. The Load handler reads three stored values through licKeys and regKeys. A company key
' that matches the registered organisation and one of two recognised names skips all further
' checks. A license value of "-" runs a ten-day trial whose start time is kept in isolated
' storage. Any other value must pass IsValid, which uses OSCDKEY, or the process ends.
' ListviewItemComparer orders ListView rows by the text of one sub-item column.
Imports System.Management
Imports Microsoft.Win32
Imports System.IO.IsolatedStorage

#Region "parsers"
Public Class ListviewItemComparer
    Implements IComparer
    Private col As Integer
    Public Sub New()
        col = 0
    End Sub
    Public Sub New(ByVal column As Integer)
        col = column
    End Sub
    ''' <summary>
    ''' Compares the chosen column's text with String.Compare, which is culture-sensitive. If either
    ''' item lacks that column, or an argument is not a ListViewItem, the exception is swallowed and
    ''' the function returns the Integer default 0, so the pair counts as equal.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Try
            Return [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
        Catch ex As Exception

        End Try
    End Function
End Class
#End Region


Public Class fmSplash

    Dim nfm As New frmCapture
    Dim installDate As Date
    Dim checkkey As String
    Dim cKey As String
    Dim ccKey As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs once, because it disables the timer first, and then closes the splash form.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Me.Hide()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Close()
    End Sub
    Private Sub fmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        checkkey = licKeys.readLic
        cKey = licKeys.readCompanyKey
        ccKey = regKeys.readRegOrg
        ' Both sides are lowercased, so the company key matches the registered organisation
        ' regardless of case. Cases are tried in order, so a key of "-" hits the empty first
        ' branch. A match on any name other than the two listed also falls through to the checks
        ' below.
        Select Case cKey.ToLower
            Case "-"
            Case ccKey.ToLower
                If ccKey.ToLower = "jalrino" Then
                    Me.lblstatus.Text = "You are using a " & vbCrLf & regKeys.readRegOrg & " Company License"
                    Dim n As New AssemblyInfo
                    Me.Label3.Text = n.Version
                    Me.Cursor = Cursors.AppStarting
                    Me.ShowInTaskbar = False
                    Timer1.Enabled = True
                    Exit Sub
                ElseIf ccKey.ToLower = "obsatia" Then
                    Me.lblstatus.Text = "You are using a " & vbCrLf & regKeys.readRegOrg & " Company License"
                    Dim n As New AssemblyInfo
                    Me.Label3.Text = n.Version
                    Me.Cursor = Cursors.AppStarting
                    Me.ShowInTaskbar = False
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Case Else
        End Select
        Try
            If "-" = checkkey Then
                ' The store is scoped to the user and the assembly, so each Windows user gets a
                ' separate trial start date.
                Dim myStore As System.IO.IsolatedStorage.IsolatedStorageFile = System.IO.IsolatedStorage.IsolatedStorageFile.GetStore(IsolatedStorageScope.User Or IsolatedStorageScope.Assembly, Nothing, Nothing)
                Dim filenames() As String = myStore.GetFileNames("10VS1105.I8S")
                If filenames.Length = 0 Then
                    ' CreateNew would throw if the file existed, but the name check above means
                    ' this branch only runs on first use. The current time is written as text in
                    ' the current culture's format.
                    Dim Writing As New System.IO.StreamWriter(New IsolatedStorageFileStream("10VS1105.I8S", IO.FileMode.CreateNew, myStore))
                    Writing.WriteLine(DateTime.Now)
                    installDate = DateTime.Now
                    Writing.Close()
                Else
                    Dim OpenForReading As New System.IO.StreamReader(New IsolatedStorageFileStream("10VS1105.I8S", IO.FileMode.Open, myStore))
                    Dim datum As String = OpenForReading.ReadLine
                    ' The date is parsed in the current culture. Text that no longer parses
                    ' reaches the outer Catch, which reports an invalid license and ends the
                    ' program.
                    installDate = DateTime.Parse(datum)
                    OpenForReading.Close()
                End If
                Dim trialvalid As Date = installDate.AddDays(10)
                Me.lblstatus.Text = "Trial valid until: " & trialvalid.ToShortDateString
                Dim diff As Integer
                ' Counts whole days from the start of today, truncated, so the day of
                ' installation shows 10. Installed 09:00 on day 1, the trial ends 09:00 on day
                ' 11; at 10:00 on day 3 this shows 8. After expiry the count is 0 or negative.
                diff = DateDiff(DateInterval.Day, Today, trialvalid)
                lblstatus.Text = Me.lblstatus.Text & "      " & vbCrLf & vbCrLf & diff & " Days left!"
                Me.Refresh()
                Try
                    ' The comparison includes the time of day, so expiry falls at the same clock
                    ' time as the first run, ten days later.
                    If Now > trialvalid Then
                        ' Yes shows the key dialog modally and then continues loading whatever the
                        ' dialog did. No ends the process at once.
                        If MessageBox.Show("Would you please enter your license key?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                            Dim enterLiceneKey As New frmEnterLicenseKey
                            enterLiceneKey.ShowDialog()
                        Else
                            End
                        End If
                    End If
                Catch ex As Exception

                End Try
            Else
                lblstatus.Text = ""
                ' The license is read again through licKeys rather than taken from checkkey.
                If Me.IsValid(licKeys.readLic) = False Then
                    MessageBox.Show("Your license is not valid." & vbCrLf & _
                                    "If you own a valid licensekey, uninstall and reinstall the software." & vbCrLf & _
                                    "You will be asked to enter your valid key again." & vbCrLf & vbCrLf & _
                                    "Sie haben einen ungültigen Lizenzschlüssel eingetragen." & vbCrLf & _
                                    "Das Programm wird beendet. Bitte deinstallieren Sie " & vbCrLf & _
                                    "die Software und starten Sie eine neue Installation." & vbCrLf & _
                                    "Sie können die Produktnummer dann erneut eintragen. " & vbCrLf & _
                                    "Sollten Sie die Nummer korrekt eingetragen haben und diese Meldung" & vbCrLf & _
                                    "dennoch sehen setzen Sie sich bitte mit dem Produktsupport unter" & vbCrLf & _
                                    "info@support.example in Verbindung.", "Lizenzverletzung", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' End stops the process immediately, so nothing after this block runs.
                    GC.Collect()
                    Me.Dispose()
                    End
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Your license is not valid." & vbCrLf & _
                            "If you own a valid licensekey, uninstall and reinstall the software." & vbCrLf & _
                            "You will be asked to enter your valid key again." & vbCrLf & vbCrLf & _
                            "Sie haben einen ungültigen Lizenzschlüssel eingetragen." & vbCrLf & _
                            "Das Programm wird beendet. Bitte deinstallieren Sie " & vbCrLf & _
                            "die Software und starten Sie eine neue Installation." & vbCrLf & _
                            "Sie können die Produktnummer dann erneut eintragen. " & vbCrLf & _
                            "Sollten Sie die Nummer korrekt eingetragen haben und diese Meldung" & vbCrLf & _
                            "dennoch sehen setzen Sie sich bitte mit dem Produktsupport unter" & vbCrLf & _
                            "info@support.example in Verbindung.", "Lizenzverletzung", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GC.Collect()
            Me.Dispose()
            End
        End Try
        ' This is the shared finish for the trial and key paths, matching the company-license
        ' branches. Starting the timer leads to the Tick handler closing the form.
        Dim x As New AssemblyInfo()
        Me.Label3.Text = x.Version
        Me.Cursor = Cursors.AppStarting
        Me.ShowInTaskbar = False
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the wait cursor while licKeys.ConvertXPKey runs, then returns its string. On an
    ''' exception it shows the message and returns Nothing, since the function has no Return on that
    ''' path.
    ''' </summary>
    Function OSCDKEY()
        Try
            Me.Cursor = System.Windows.Forms.Cursors.AppStarting
            Dim str As String = licKeys.ConvertXPKey
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Return str
        Catch ex As Exception
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Decrypts the stored key with the fixed second argument and accepts it only if the OSCDKEY
    ''' string ends with the result. For example, a decrypted "12345" against "ABCDE-12345" gives
    ''' True, while "1234X" gives False.
    ''' </summary>
    Function IsValid(ByVal strNumber As String) As Boolean
        Dim decrypted As String = encryptionKey.decrypt(strNumber, "8103")
        Dim serienNummer As String = OSCDKEY()
        If serienNummer.EndsWith(decrypted) Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
