' Plays the host's part: loads the plug-in from CCWebDataPI.dll as a host loads its plug-ins,
' keeps its settings in <SettingName>.xml beside this program, and keeps its WebData in the XML
' file named on the command line.
Imports J2BasePI

Module Program

    ''' <summary>
    ''' Both the plug-in DLL and the settings files are found from the program's own folder, not
    ''' from the current directory.
    ''' </summary>
    Private ReadOnly sAppDir As String = AppDomain.CurrentDomain.BaseDirectory

    <STAThread()>
    Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Dim frmHost As New Form With {.Width = 480, .Height = 320}
        ' Set before the plug-in is loaded, the same order the test host uses.
        J2.oApp = frmHost

        ' First takes the first type in the DLL that implements iJ2BasePI, and throws
        ' InvalidOperationException when there is none.
        Dim tPlugin As Type = Reflection.Assembly.LoadFrom(IO.Path.Combine(sAppDir, "CCWebDataPI.dll")).GetTypes().First(Function(t) GetType(iJ2BasePI).IsAssignableFrom(t))
        Dim oPlugin As iJ2BasePI = CType(Activator.CreateInstance(tPlugin), iJ2BasePI)
        ' The same object must also implement the settings and web-data interfaces, and be a
        ' Control for the docking below; any CType that fails throws InvalidCastException.
        Dim oSettings As iJ2BaseSettingsPI = CType(oPlugin, iJ2BaseSettingsPI)
        Dim oWebData As IBSPI.iWebData = CType(oPlugin, IBSPI.iWebData)
        ' Attached before the title is built, because the tests show that reading SortOrder or
        ' Enabled raises SettingsAction and throws when nothing handles it.
        AddHandler oSettings.SettingsAction, AddressOf Plugin_SettingsAction
        AddHandler oSettings.PropertyGridSettings, AddressOf Plugin_PropertyGridSettings

        ' Enabled is read late-bound because iJ2BasePI does not declare it.
        frmHost.Text = String.Format("{0} {1} - SortOrder {2}, Enabled {3}", oPlugin.Name, oPlugin.AboutVersion, oPlugin.SortOrder, CObj(oPlugin).Enabled)
        Console.WriteLine("AboutFullName: " & oPlugin.AboutFullName)
        Console.WriteLine("AboutDescription: " & oPlugin.AboutDescription)
        Console.WriteLine("AboutAuthor: " & oPlugin.AboutAuthor)
        Console.WriteLine("AboutCopyright: " & oPlugin.AboutCopyright)
        Console.WriteLine("AboutDate: " & oPlugin.AboutDate.ToString())
        Console.WriteLine("DLLFile: " & oPlugin.DLLFile)
        Console.WriteLine("UID: " & oPlugin.UID.ToString())

        Dim oControl As Control = CType(oPlugin, Control)
        oControl.Dock = DockStyle.Fill
        Dim tsHost As New ToolStrip()
        ' EditSettings raises PropertyGridSettings, which Plugin_PropertyGridSettings answers with
        ' a dialog.
        Dim btnSettings As New ToolStripButton(oPlugin.Name, oPlugin.Logo, Sub() oSettings.EditSettings()) With {.ToolTipText = oPlugin.ToolTipText}
        tsHost.Items.Add(btnSettings)
        ' The filling control is added before the tool strip because WinForms docks from the end
        ' of the Controls collection. The strip takes the top first, and the plug-in fills what is
        ' left.
        frmHost.Controls.Add(oControl)
        frmHost.Controls.Add(tsHost)
        oPlugin.PluginInitialized()

        If args.Length > 0 Then
            ' A full path keeps the save handler writing to the same file whatever the current
            ' directory is later. A missing file is created on the first change.
            Dim sXmlFile As String = IO.Path.GetFullPath(args(0))
            If IO.File.Exists(sXmlFile) Then oWebData.WebData = IO.File.ReadAllText(sXmlFile)
            AddHandler oWebData.WebDataChanged, Sub() IO.File.WriteAllText(sXmlFile, oWebData.WebData)
        End If
        Application.Run(frmHost)
    End Sub

    Private Sub Plugin_SettingsAction(ByVal Plugin As iJ2BasePI, ByRef e As PluginSettingsEventArgs)
        Dim sFile As String = IO.Path.Combine(sAppDir, e.SettingName & ".xml")
        Select Case e.SettingAction
            Case PluginSettingsEventArgs.enumSettingAction.OpenSettings
                ' With no file, SettingValue stays as the plug-in sent it.
                If IO.File.Exists(sFile) Then e.SettingValue = IO.File.ReadAllText(sFile)
            Case PluginSettingsEventArgs.enumSettingAction.SaveSettings
                IO.File.WriteAllText(sFile, e.SettingValue)
        End Select
    End Sub

    Private Sub Plugin_PropertyGridSettings(ByVal s As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Using frmSettings As New Form With {.Text = "Settings", .Width = 360, .Height = 300, .StartPosition = FormStartPosition.CenterParent}
            Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
            Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            pnlButtons.Controls.AddRange(New Control() {btnCancel, btnOK})
            frmSettings.Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = s})
            frmSettings.Controls.Add(pnlButtons)
            frmSettings.AcceptButton = btnOK
            frmSettings.CancelButton = btnCancel
            ' The grid edits s directly. Cancel is cleared only on OK, and the tests show the
            ' plug-in saves only then.
            If frmSettings.ShowDialog() = DialogResult.OK Then e.Cancel = False
        End Using
    End Sub

End Module
