Imports System.ServiceProcess

Partial Class eTform
    Inherits System.Windows.Forms.Form
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblHead As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtlocation As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents eTNotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents eTServicecontrol As System.ServiceProcess.ServiceController
    Friend WithEvents eTContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Start As System.Windows.Forms.MenuItem
    Friend WithEvents Open As System.Windows.Forms.MenuItem
    Friend WithEvents lblmsg As System.Windows.Forms.Label
    Friend WithEvents DataFiledlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(eTform))
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider
        Me.lblHead = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtlocation = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblmsg = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.DataFiledlg = New System.Windows.Forms.OpenFileDialog
        Me.eTContextMenu = New System.Windows.Forms.ContextMenu
        Me.Start = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Open = New System.Windows.Forms.MenuItem
        Me.eTNotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.eTServicecontrol = New System.ServiceProcess.ServiceController
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblHead
        '
        Me.lblHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHead.Location = New System.Drawing.Point(120, 32)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.Size = New System.Drawing.Size(336, 24)
        Me.lblHead.TabIndex = 0
        Me.lblHead.Text = "Set  XML File Location"
        Me.lblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(72, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Location :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtlocation
        '
        Me.txtlocation.Location = New System.Drawing.Point(184, 96)
        Me.txtlocation.Name = "txtlocation"
        Me.txtlocation.Size = New System.Drawing.Size(232, 20)
        Me.txtlocation.TabIndex = 8
        Me.txtlocation.Text = ""
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(184, 128)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblmsg)
        Me.GroupBox1.Controls.Add(Me.btnBrowse)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnOK)
        Me.GroupBox1.Controls.Add(Me.lblHead)
        Me.GroupBox1.Controls.Add(Me.txtlocation)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(592, 208)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'lblmsg
        '
        Me.lblmsg.ForeColor = System.Drawing.Color.Red
        Me.lblmsg.Location = New System.Drawing.Point(184, 64)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(208, 16)
        Me.lblmsg.TabIndex = 11
        Me.lblmsg.Text = "Data Stored Successfully"
        Me.lblmsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblmsg.Visible = False
        '
        'btnBrowse
        '
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrowse.Location = New System.Drawing.Point(440, 96)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.TabIndex = 10
        Me.btnBrowse.Text = "Browse"
        '
        'DataFiledlg
        '
        Me.DataFiledlg.InitialDirectory = "MyComputer"
        '
        'eTContextMenu
        '
        Me.eTContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Start, Me.MenuItem2, Me.MenuItem1, Me.Open})
        '
        'Start
        '
        Me.Start.Index = 0
        Me.Start.Text = "&Start eTRAX Customer Import XML Service"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "S&top eTRAX Customer Import XML Service"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'Open
        '
        Me.Open.DefaultItem = True
        Me.Open.Index = 3
        Me.Open.Text = "&Open Set Customer Import XML File"
        '
        'eTNotifyIcon
        '
        Me.eTNotifyIcon.ContextMenu = Me.eTContextMenu
        Me.eTNotifyIcon.Icon = CType(resources.GetObject("eTNotifyIcon.Icon"), System.Drawing.Icon)
        Me.eTNotifyIcon.Text = "eTRAX Customer Import Service"
        Me.eTNotifyIcon.Visible = True
        '
        'eTform
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(592, 213)
        Me.ContextMenu = Me.eTContextMenu
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "eTform"
        Me.ShowInTaskbar = False
        Me.Text = "Set XML File Information"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
