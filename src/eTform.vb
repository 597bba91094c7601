Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Xml
Imports System.ServiceProcess

Public Class eTform

    ''' <summary>
    ''' Windows Forms and OpenFileDialog need a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New eTform())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If (IsValid()) Then
                Dim ds As DataSet
                Dim tbl As New DataTable
                Dim dr As DataRow
                dr = tbl.NewRow
                tbl.Columns.Add("Location")
                dr("Location") = txtlocation.Text
                tbl.Rows.Add(dr)
                ds = New DataSet
                ds.Tables.Add(tbl)
                ' Import.xml always sits in the program's folder. Deleting first means the
                ' file only ever holds the latest location.
                If (File.Exists(Application.StartupPath + "/Import.xml")) Then
                    File.Delete(Application.StartupPath + "/Import.xml")
                End If
                ' WriteSchema puts the schema inline, so Import.xml holds one table with a
                ' single "Location" column and one row, readable without a separate schema
                ' file.
                ds.WriteXml(Application.StartupPath + "/Import.xml", XmlWriteMode.WriteSchema)
                lblmsg.Visible = True
                Call clear()
            End If
        Catch ex As Exception
            ' Any failure shows only its message, and the success label stays hidden.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Function IsValid() As Boolean
        Dim bValid As Boolean = True
        ErrorProvider1.Clear()
        If (Trim(txtlocation.Text) = "") Then
            ErrorProvider1.SetError(txtlocation, "Please provide the valid location.")
            txtlocation.Focus()
            bValid = False
        End If

        ' Whitespace-only text passes this test, and "File does not exist." then replaces
        ' the message set above.
        If txtlocation.Text <> "" Then
            If (Not (File.Exists(txtlocation.Text))) Then
                bValid = False
                ErrorProvider1.SetError(txtlocation, "File does not exist.")
                txtlocation.Focus()
            End If
        End If
        Return bValid
    End Function

    Sub clear()
        txtlocation.Text = ""
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        DataFiledlg.Filter = "xml files (*.xml)|*.xml"
        ' After Cancel the box keeps what it held.
        If DataFiledlg.ShowDialog() = DialogResult.OK Then
            txtlocation.Text = DataFiledlg.FileName
        End If
    End Sub

#Region "Start/stop Service"

    Private Sub eTform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reading Status fails if the service does not exist. Any failure in this block is
        ' reported as "not installed" and disables both menu items.
        Try
            '    Create the ServiceController
            eTServicecontrol = New ServiceController("eTrax Customer Import XML Service")

            ' Allocate the NotifyIcon control (creates the icon in the SysTray)
            eTNotifyIcon = New NotifyIcon(components)
            ' Set control's properties
            eTNotifyIcon.Visible = False
            eTContextMenu = New ContextMenu()
            eTNotifyIcon.Visible = True

            ' Update menu item states according to service status 
            If eTServicecontrol.Status = ServiceControllerStatus.Running Then
                ' Start is checked only for Running. Any other state, including pending ones,
                ' checks the Stop item.
                Start.Checked = True
            Else
                MenuItem2.Checked = True
            End If
        Catch ex As Exception
            MessageBox.Show("eTrax Customer Import XML Service is not installed.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Start.Enabled = False
            MenuItem2.Enabled = False
        End Try
    End Sub


    Private Sub MenuItem2_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        '   Stop the service
        Try
            If (eTServicecontrol.Status = ServiceControllerStatus.Running) Then
                If eTServicecontrol.CanStop Then
                    ' Stop is not awaited, so after Refresh the status may still be StopPending.
                    eTServicecontrol.Stop()
                    eTServicecontrol.Refresh()
                    MenuItem2.Checked = True
                    Start.Checked = False
                Else
                    Return
                End If
            End If
        Catch ex As Exception
            ' A failure, such as no rights to stop it, shows its message and leaves the checks.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Start.Click
        ' Start runs only from Stopped. Any exception shows its message, leaving the menu
        ' checks unchanged.
        Try
            '   Start the service
            If eTServicecontrol.Status = ServiceControllerStatus.Stopped Then
                eTServicecontrol.Start()
                eTServicecontrol.Refresh()
                MenuItem2.Checked = False
                Start.Checked = True
            Else
                Return
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Open.Click

        ' Restore the form
        If (Me.WindowState = FormWindowState.Minimized) Then
            Me.WindowState = FormWindowState.Normal
        End If

    End Sub
#End Region

End Class
