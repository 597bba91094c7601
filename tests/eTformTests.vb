Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports Set_Server_info
Imports Xunit

''' <summary>
''' Each test gets a fresh instance: the constructor resets the import file and the service state
''' and starts the timer that answers modal windows, and Dispose undoes this.
''' </summary>
Public Class eTformTests
    Implements IDisposable

    ''' <summary>
    ''' This is the same path that ServiceController builds from the base directory, the "services"
    ''' folder and the service name, so writing this file sets what Status reads.
    ''' </summary>
    Private Shared ReadOnly ServiceFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "services", "eTrax Customer Import XML Service")
    ''' <summary>
    ''' Deleted in both the constructor and Dispose, so a file written by btnOK in one test cannot
    ''' show up in the next.
    ''' </summary>
    Private Shared ReadOnly ImportFile As String = Application.StartupPath + "/Import.xml"
    ''' <summary>
    ''' Every window shown through Shown is collected here so that Dispose can dispose it.
    ''' </summary>
    Private ReadOnly forms As New List(Of eTform)
    ''' <summary>
    ''' Captions of the message boxes the timer closed, in order, so tests can assert which warnings
    ''' appeared.
    ''' </summary>
    Private ReadOnly boxes As New List(Of String)
    ''' <summary>
    ''' A Forms timer ticks on the UI thread whenever messages are pumped, including inside the loop
    ''' of a modal box or dialog, which is how it can close them.
    ''' </summary>
    Private ReadOnly closer As New Timer With {.Interval = 100}
    ''' <summary>
    ''' The path ends in .xml so it fits the dialog's xml filter, and the constructor writes it so
    ''' checks for an existing file pass.
    ''' </summary>
    Private ReadOnly customerFile As String = Path.ChangeExtension(Path.GetTempFileName(), ".xml")
    ''' <summary>
    ''' Set by a test before it clicks Browse; the timer types it into the file dialog.
    ''' </summary>
    Private chosenFile As String

    Public Sub New()
        File.WriteAllText(customerFile, "<customers />")
        File.Delete(ImportFile)
        ' Tests that do not call Opened still find an installed, stopped service.
        Install("Stopped")
        ' Closes the modal box or file dialog that a job opens: a box's caption is kept, the dialog
        ' is answered with chosenFile.
        AddHandler closer.Tick, Sub()
                                    ' Any open form that is not an eTform is taken to be the modal
                                    ' window.
                                    Dim modal = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) Not TypeOf f Is eTform)
                                    If modal Is Nothing Then Return
                                    ' A combo box with empty text marks the file dialog's name
                                    ' box; a message box has none and is closed with its caption
                                    ' recorded.
                                    Dim fileName = modal.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.Text = "")
                                    If fileName Is Nothing Then
                                        boxes.Add(modal.Text)
                                        modal.Close()
                                    Else
                                        fileName.Text = chosenFile
                                        ' First throws if the dialog has no button captioned
                                        ' "Open".
                                        modal.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                    End If
                                End Sub
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer goes first so it cannot tick against windows that are being disposed.
        closer.Dispose()
        forms.ForEach(Sub(f) f.Dispose())
        File.Delete(customerFile)
        File.Delete(ImportFile)
    End Sub

    ' Installs the import service in the stand-in service manager with the given state; Nothing removes it.
    Private Shared Sub Install(ByVal state As String)
        Directory.CreateDirectory(Path.GetDirectoryName(ServiceFile))
        ' With the file gone, reading ServiceController.Status throws "was not found".
        If state Is Nothing Then File.Delete(ServiceFile) Else File.WriteAllText(ServiceFile, state)
    End Sub

    ' Shows the window as Application.Run does, so that its Load handler runs.
    Private Function Shown(ByVal form As eTform) As eTform
        forms.Add(form)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' The service file is written before the window is built, so its Load handler sees this state.
    ''' </summary>
    Private Function Opened(ByVal state As String) As eTform
        Install(state)
        Return Shown(New eTform())
    End Function

    <Fact>
    Public Sub Start_OpensTheWindowWithItsIconAndMenu()
        Dim form As New eTform()
        Dim tray As NotifyIcon = form.eTNotifyIcon
        Shown(form)
        Assert.Equal("Set XML File Information", form.Text)
        Assert.NotNull(form.Icon)
        Assert.NotNull(tray.Icon)
        Assert.Same(form.ContextMenu, tray.ContextMenu)
        ' The tray menu must hold exactly these four items in this order, with MenuItem1 as a
        ' separator.
        Assert.Equal({form.Start, form.MenuItem2, form.MenuItem1, form.Open}, form.ContextMenu.MenuItems.Cast(Of MenuItem)())
        Assert.Equal("-", form.MenuItem1.Text)
        Assert.Empty(boxes)
    End Sub

    <Fact>
    Public Sub Browse_FillsTheBoxWithTheChosenXmlFile()
        Dim form = Opened("Stopped")
        chosenFile = customerFile
        form.btnBrowse.PerformClick()
        Assert.Equal("xml files (*.xml)|*.xml", form.DataFiledlg.Filter)
        Assert.Equal(customerFile, form.txtlocation.Text)
    End Sub

    <Fact>
    Public Sub Ok_StoresTheLocationInImportXml()
        ' Stale content is put in place so the test proves OK replaces the file, not appends to
        ' it.
        File.WriteAllText(ImportFile, "an earlier file")
        Dim form = Opened("Stopped")
        form.txtlocation.Text = customerFile
        form.btnOK.PerformClick()
        ' The stored file carries its own inline schema, and ReadXml loads it back as one table
        ' with a Location column.
        Assert.Contains("<xs:schema", File.ReadAllText(ImportFile))
        Dim stored As New DataSet()
        stored.ReadXml(ImportFile)
        Dim table = Assert.Single(stored.Tables.Cast(Of DataTable)())
        Assert.Equal(customerFile, Assert.Single(table.Rows.Cast(Of DataRow)())("Location"))
        Assert.True(form.lblmsg.Visible)
        Assert.Equal("", form.txtlocation.Text)
    End Sub

    <Fact>
    Public Sub Ok_RefusesAnEmptyBoxOrAMissingFile()
        Dim form = Opened("Stopped")
        form.btnOK.PerformClick()
        Assert.Equal("Please provide the valid location.", form.ErrorProvider1.GetError(form.txtlocation))
        form.txtlocation.Text = customerFile + ".gone.xml"
        form.btnOK.PerformClick()
        Assert.Equal("File does not exist.", form.ErrorProvider1.GetError(form.txtlocation))
        Assert.False(File.Exists(ImportFile))
        Assert.False(form.lblmsg.Visible)
    End Sub

    <Fact>
    Public Sub Load_ChecksTheItemOfTheServiceState()
        ' Every call opens one more window, and boxes keeps its entries across calls, so it stays
        ' empty for the two installed states and holds exactly one Warning after the missing one.
        Dim running = Opened("Running")
        Assert.True(running.Start.Checked)
        Assert.False(running.MenuItem2.Checked)
        Dim stopped = Opened("Stopped")
        Assert.False(stopped.Start.Checked)
        Assert.True(stopped.MenuItem2.Checked)
        Assert.Empty(boxes)
        Dim missing = Opened(Nothing)
        Assert.Equal({"Warning"}, boxes)
        Assert.False(missing.Start.Enabled)
        Assert.False(missing.MenuItem2.Enabled)
    End Sub

    <Fact>
    Public Sub Start_RunsAStoppedService()
        Dim form = Opened("Stopped")
        form.Start.PerformClick()
        ' Move writes toState.ToString(), so the file holds exactly "Running".
        Assert.Equal("Running", File.ReadAllText(ServiceFile))
        Assert.True(form.Start.Checked)
        Assert.False(form.MenuItem2.Checked)
    End Sub

    <Fact>
    Public Sub Stop_StopsARunningService()
        Dim form = Opened("Running")
        form.MenuItem2.PerformClick()
        Assert.Equal("Stopped", File.ReadAllText(ServiceFile))
        Assert.True(form.MenuItem2.Checked)
        Assert.False(form.Start.Checked)
    End Sub

    <Fact>
    Public Sub Open_RestoresAMinimizedWindow()
        Dim form = Opened("Stopped")
        form.WindowState = FormWindowState.Minimized
        Assert.Equal(FormWindowState.Minimized, Settled(form, FormWindowState.Minimized))
        form.Open.PerformClick()
        Assert.Equal(FormWindowState.Normal, Settled(form, FormWindowState.Normal))
    End Sub

    ' The window manager changes the state a while after it is asked: waits up to five seconds for it.
    Private Shared Function Settled(ByVal form As Form, ByVal state As FormWindowState) As FormWindowState
        ' 100 passes with 50 ms sleeps cap the wait at about five seconds; DoEvents runs first, so
        ' a state that is already applied ends the loop at once.
        For i = 1 To 100
            Application.DoEvents()
            If form.WindowState = state Then Exit For
            Threading.Thread.Sleep(50)
        Next
        ' Whatever state the window is in comes back even on timeout, so the assertion failure
        ' shows the real state.
        Return form.WindowState
    End Function
End Class
