' Runs per-machine product activation. On load a machine key from ConvertXPKey is cut to its last
' 11 characters, encrypted and shown in TextBox2 as the system ID. Key entry stays disabled until
' TextBox3 holds one fixed text. Button1 decrypts the entered key and accepts it only when the
' machine key ends with the result, after which saveKey stores it, offers an activation e-mail and
' ends the process. Button2 e-mails the system ID with a user-supplied reference number to request
' a key.
Option Explicit On

Imports PortObserver.regKeys
Imports PortObserver.encryptionKey
Imports PortObserver.licKeys

Partial Public Class frmEnterLicenseKey

    Dim arrProgramList As New ArrayList
    Dim Wert() As Byte
    Dim nnValue() As Byte
    Dim nnValueRemote() As Byte
    ''' <summary>
    ''' Read once when the form is constructed; OSCDKEY replaces an empty value with the System
    ''' folder plus "\Logs".
    ''' </summary>
    Dim LogDir As String = readSettingsLogDirectory()

    ''' <summary>
    ''' Supplies the Title, Version and Product texts used in the dialogs and e-mail bodies.
    ''' </summary>
    Private ainfo As New AssemblyInfo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Const MF_BYPOSITION As Integer = &H400
    Private Const MF_REMOVE As Integer = &H1000
    Private Const MF_DISABLED As Integer = &H2

    Private Declare Function RemoveMenu Lib "user32" (ByVal hMenu As IntPtr, ByVal _
    nPosition As Integer, ByVal wFlags As Long) As IntPtr
    Private Declare Function GetSystemMenu Lib "user32" (ByVal hWnd As IntPtr, _
    ByVal bRevert As Boolean) As IntPtr
    Private Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As IntPtr) As Integer
    Private Declare Function DrawMenuBar Lib "user32" (ByVal hwnd As IntPtr) As Boolean
    ''' <summary>
    ''' Removes the last two entries of the window's system menu by position; on a standard window
    ''' menu these are Close and the separator above it. The higher index is removed first so the
    ''' lower index still points at the right item, e.g. with 7 items index 6 goes, then index 5.
    ''' DrawMenuBar repaints the title bar so the change shows at once.
    ''' </summary>
    Public Sub DisableCloseButton(ByVal hwnd As IntPtr)
        Dim hMenu As IntPtr
        Dim itemCount As Integer

        hMenu = GetSystemMenu(hwnd, False)
        itemCount = GetMenuItemCount(hMenu)
        RemoveMenu(hMenu, itemCount - 1, _
          MF_BYPOSITION Or MF_DISABLED)
        RemoveMenu(hMenu, itemCount - 2, _
          MF_BYPOSITION Or MF_DISABLED)
        DrawMenuBar(hwnd)
    End Sub

    ''' <summary>
    ''' Returns ConvertXPKey's result as a string. If that call throws, the error is shown and
    ''' Nothing is returned. A later EndsWith on that Nothing throws, which Button1 reports as an
    ''' invalid key.
    ''' </summary>
    Function OSCDKEY()
        Dim defaultLogDir As String
        defaultLogDir = Environment.GetFolderPath(Environment.SpecialFolder.System).ToString & "\Logs"
        Try
            Me.Cursor = Cursors.AppStarting
            If LogDir = "" Then LogDir = defaultLogDir
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch currentException As Exception
        End Try
        Try
            Me.Cursor = Cursors.AppStarting
            Dim Lic As String
            Lic = CType(ConvertXPKey(), String)
            Me.Cursor = Cursors.Default

            Return Lic
        Catch currentException As Exception
            MessageBox.Show(currentException.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub frmEnterLicenseKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DisableCloseButton(Me.Handle)
        Catch currentException As Exception
        End Try

        Dim encrus As String
        ' Strings.Right keeps at most the last 11 characters, so a shorter key passes whole.
        Dim XP_KEY As String = Strings.Right(OSCDKEY(), 11)
        encrus = encrypt(XP_KEY, "7749")
        ' This encrypted text is the Sys-ID that Button2 puts into the key request mail.
        TextBox2.Text = encrus
    End Sub

    ''' <summary>
    ''' Stores TextBox1 as setting "LCK" by driving a settings form: show it, fill the key and value
    ''' fields, call UpDateSettings then SaveSettings, then close it. Any failure is swallowed, so
    ''' the caller cannot tell whether the key was saved.
    ''' </summary>
    Function RegLic()
        Dim licKey As String

        Dim frmSettings As New fmSettings

        licKey = TextBox1.Text

        Try
            frmSettings.Show()
            frmSettings.txtSettingKey.Text = "LCK"
            frmSettings.txtSettingValue.Text = licKey
            frmSettings.UpDateSettings()
            frmSettings.SaveSettings()
            frmSettings.Close()
            Me.Refresh()


        Catch currentException As Exception

        End Try
    End Function

    ''' <summary>
    ''' Stores the accepted key, writes TextBox3 through writeLCKPreKey and reads the registry owner
    ''' and organisation. A failed read leaves them Nothing, which concatenates as empty text. Both
    ''' branches of the final question end the process with End.
    ''' </summary>
    Private Sub saveKey()
        Dim ainfo As New AssemblyInfo()

        TextBox1.BackColor = System.Drawing.Color.GreenYellow
        TextBox2.BackColor = System.Drawing.Color.GreenYellow
        TextBox3.BackColor = System.Drawing.Color.GreenYellow

        RegLic()
        Me.Text = "Your Product is activated / Ihr Produkt wurde aktiviert"

        Dim regOrg As String, regOwner As String
        Try
            regOwner = regKeys.readRegOwner
        Catch ex As Exception

        End Try
        Try
            regOrg = regKeys.readRegOrg
        Catch e As Exception
        End Try
        Try
            licKeys.writeLCKPreKey(TextBox3.Text)
        Catch ex As Exception
        End Try
        Dim RegInfo As String
        Dim nBody As String
        Try

            ' The "%0A" sequences are URL-encoded line breaks, since the text is sent in a mailto
            ' body.
            RegInfo = "User: " & Environment.UserName & "%0AFirma: " & regOrg & "%0AAktiviert durch: " & Environment.UserName.ToString & "%0AProduct:       " & ainfo.Product & "%0ASeriennummer: " & TextBox3.Text & " - " & TextBox1.Text


            Dim caption As String = "Es wird nun eine E-Mail generiert welche die " & vbNewLine & _
                                          "Aktivierungsdaten an Example Software sendet. " & vbNewLine & _
                                          "Dies ermöglicht uns, Sie über Updates von " & ainfo.Product & " zu Informieren. Alle an Example Software zu übermittelnden Daten " & vbNewLine & _
                                          "werden Ihnen angezeigt. "

            nBody = "Bitte ergänzen Sie Ihre Adressdaten %0APlease enter your adress:%0A%0A%0AProduct: " & ainfo.Title & " %0AVersion: " & ainfo.Version & "%0A%0ADetails: " & RegInfo & "%0A%0AUser: " & Environment.UserName & "%0A%0AOS-Platform: " & Environment.OSVersion.Platform.ToString & "%0AOS-Version: " & Environment.OSVersion.Version.ToString & "%0A%0AOwner:   " & regOwner & "%0ACompany: " & regOrg & "%0A%0AAdresse (Adress):%0A%0APLZ (ZIP-Code):%0A%0AOrt (City):%0A%0ATelefon (Phone):%0A%0AE-Mail:%0A%0AWürden Sie gerne weitere Informationen erhalten?%0AWould you like to recieve informations about new products?"
            ' Only Yes opens the mail client. Either answer shows the restart notice and then ends
            ' the application immediately.
            If MessageBox.Show(caption, "Vielen Dank", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Process.Start("mailto:info@examplesoftware.example?Subject=dotNET_PortObserver Aktivierung&body=" & nBody)
                MessageBox.Show("Sie müssen die Software neu starten damit die Änderungen wirksam werden", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End
            Else
                MessageBox.Show("Sie müssen die Software neu starten damit die Änderungen wirksam werden", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty TextBox1 does nothing at all.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If Not TextBox1.Text = "" Then

                ' A key equal to the displayed system ID is refused, because it is the encrypted
                ' ID pasted back rather than a key.
                If TextBox1.Text = TextBox2.Text Then
                    ErrorProvider1.SetError(TextBox1, "Please enter a valid key")
                    MessageBox.Show("The key is not valid for " & Environment.MachineName & vbNewLine & "Für dieses System ist der Schlüssel ist ungültig", ainfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TextBox1.Clear()
                    Exit Sub
                End If
                Dim DeCrypted As String
                ' The entered key is decrypted with a different passphrase than the one used to
                ' build the system ID. A decrypt failure lands in the Catch, which shows the same
                ' invalid-key message and clears the box.
                Dim LzNo As String = encryptionKey.decrypt(TextBox1.Text, "8103")
                DeCrypted = CType(OSCDKEY(), String)
                ' The key is accepted when the full machine key ends with the decrypted text, e.g.
                ' a decrypted "ABC" matches any machine key ending in "ABC".
                If DeCrypted.EndsWith(LzNo) Then

                    saveKey()

                Else
                    MessageBox.Show("The key is not valid for " & Environment.MachineName & vbNewLine & "Für dieses System ist der Schlüssel ist ungültig", ainfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            End If

        Catch currentException As Exception
            MessageBox.Show("The key is not valid for " & Environment.MachineName & vbNewLine & "Für dieses System ist der Schlüssel ist ungültig", ainfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextBox1.Clear()
        End Try


    End Sub

    ''' <summary>
    ''' Key entry and Button1 are enabled only while TextBox3 matches this exact, case-sensitive
    ''' text; any other content disables both again.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If TextBox3.Text = "23Oct0E19" Then
            Button1.Enabled = True
            TextBox1.Enabled = True
        Else
            Button1.Enabled = False
            TextBox1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shared by Button3 and Button4; both end the whole application, not just this form.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click, Button4.Click
        System.GC.Collect()
        End
    End Sub

    ''' <summary>
    ''' Shared by both picture boxes. The RTF file is resolved against the application base
    ''' directory, and a missing or unreadable file only shows its exception message.
    ''' </summary>
    Private Sub pbGpResult_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbGpResult.Click, PictureBox1.Click
        Dim frm_Info As New frmInfo
        Try
            Dim str_Rose As String = System.AppDomain.CurrentDomain.BaseDirectory & "Infofiles\Licresult.rtf"
            frm_Info.StartPosition = FormStartPosition.CenterScreen
            frm_Info.txtInfo.LoadFile(str_Rose)

            frm_Info.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim original As String
        Dim Owner As String
        Me.TopMost = False
        ' InputBox returns an empty string on Cancel as well as on empty input, so both leave
        ' without sending anything.
        Dim KeyNr As String = InputBox("Please enter the ShareIt Ref.Nr." & vbNewLine & "Bitte tragen Sie Ihre ShareIt Ref.Nr ein", "Get Key")
        If KeyNr = "" Then Exit Sub
        Try
            Owner = regKeys.readRegOwner
        Catch ex As Exception

        End Try

        Try
            original = regKeys.readRegOrg
        Catch ex As Exception
        End Try


        Dim LicInfo As String

        Try

            ' Owner and company may be Nothing after a failed registry read and then appear as
            ' empty lines. The system ID comes from TextBox2, as filled on load.
            LicInfo = "User:%0A" & Environment.UserName & "%0A%0ACompany:%0A" & original & "%0A%0AReg Owner:%0A" & Owner & "%0A%0AInstalled:%0A" & Environment.UserName.ToString & "%0A%0AProduct:%0A" & ainfo.Title & "%0A%0AVersion:%0A" & ainfo.Version & "%0A%0ASys-Key:%0A" & "231005S" & "%0A%0ASys-ID:%0A" & TextBox2.Text & "%0A%0AShareIT-Nr.:%0A" & KeyNr
            LicInfo &= "%0A%0A%0APlease send me the Key for " & ainfo.Title & "  " & ainfo.Version

            ' The mail client is only started, not waited for, before the form closes.
            Process.Start("mailto:info@examplesoftware.example?Subject=Key&body=" & LicInfo)
            Me.Close()

        Catch ex As Exception

        End Try

    End Sub

End Class
