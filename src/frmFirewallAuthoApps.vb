''' <summary>
''' Fills ListView1 with the applications the Windows Firewall authorizes, read through the
''' HNetCfg.FwMgr COM object by late binding. Two functions do the listing: one reads the profile of
''' type 1 and lets errors propagate, the other reads the current profile and shows any error in a
''' message box. Each entry becomes one row: the name first, then enabled flag, IP version, image
''' path, remote addresses and scope as subitems. Neither function clears the list, so a second call
''' appends the same rows again.
''' </summary>
Public Class frmFirewallAuthoApps

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Function listApplicationAuthoriziesed()

        Dim m_fwManager = CreateObject("HNetCfg.FwMgr")

        ' The profile is picked by the type number 1 rather than taken as the current profile, as
        ' Authorized_Applications does.
        Dim m_profile = m_fwManager.LocalPolicy.GetProfileByType(1)

        Dim Aplicacion_AutoriziadasN

        Aplicacion_AutoriziadasN = m_profile.AuthorizedApplications

        ' Every member access on the entry is late-bound, so a missing property raises an
        ' exception that this function does not catch.
        For Each AplicacionAutorizadas In Aplicacion_AutoriziadasN
            Dim item = New ListViewItem


            item.Text = AplicacionAutorizadas.Name.ToString
            ' The non-string values are turned into text here, so the column shows their string
            ' form.
            item.SubItems.Add(AplicacionAutorizadas.Enabled)
            item.SubItems.Add(AplicacionAutorizadas.IPVersion)
            item.SubItems.Add(AplicacionAutorizadas.ProcessImageFileName)
            item.SubItems.Add(AplicacionAutorizadas.RemoteAddresses)
            item.SubItems.Add(AplicacionAutorizadas.Scope)
            ListView1.Items.Add(item)

        Next


    End Function
#Region " Firewall list authorized applications "

    'http://www.samspublishing.com/articles/article.asp?p=483045&redir=1&seqNum=99
    Function Authorized_Applications()
        '/****************************************************************************************************/
        '/*Description:																					*/
        '/*																								*/
        '/*	Listar las aplicaciones autorizadas del firewall de windows.								*/
        '/*	http://www.samspublishing.com/articles/article.asp?p=483045&redir=1&seqNum=99				*/
        '/****************************************************************************************************/
        Try
            Dim m_fwManager As Object
            Dim m_profile As Object
            Dim Aplicacion_AutoriziadasN

            m_fwManager = CreateObject("HNetCfg.FwMgr")
            ' The current profile is used, so the rows follow whichever profile is active.
            m_profile = m_fwManager.LocalPolicy.CurrentProfile

            Aplicacion_AutoriziadasN = m_profile.AuthorizedApplications

            ' Any failure ends the listing with a message, and rows added before it stay in the list.
            For Each AplicacionAutorizadas In Aplicacion_AutoriziadasN
                Dim item = New ListViewItem


                item.Text = AplicacionAutorizadas.Name.ToString
                item.SubItems.Add(AplicacionAutorizadas.Enabled)
                item.SubItems.Add(AplicacionAutorizadas.IPVersion)
                item.SubItems.Add(AplicacionAutorizadas.ProcessImageFileName)
                item.SubItems.Add(AplicacionAutorizadas.RemoteAddresses)
                item.SubItems.Add(AplicacionAutorizadas.Scope)
                ListView1.Items.Add(item)

            Next

        Catch ex As Exception
            ' The form's own title becomes the caption of the message box.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        GC.Collect()
        Me.Close()
    End Sub
End Class
