Imports CC_WebData_PI
Imports J2BasePI

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Joins a ucPI as a host does: J2.oApp set, SettingsAction answered from Settings, the control
''' docked on a shown form.
''' </summary>
Friend Class PluginHost
    Implements IDisposable

    Public ReadOnly Form As New Form
    Public ReadOnly Plugin As New ucPI With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' Answered to every OpenSettings. The values 3 and false differ from the clsPluginSettings
    ''' defaults, so a test can tell these values came through; a test may set this to Nothing.
    ''' </summary>
    Public Settings As String = "<clsPluginSettings><SortOrder>3</SortOrder><Enabled>false</Enabled></clsPluginSettings>"
    ''' <summary>
    ''' Copies, so that later changes to e, by the plug-in or by this handler, do not alter what was
    ''' recorded.
    ''' </summary>
    Public ReadOnly Actions As New List(Of PluginSettingsEventArgs)
    Public Changes As Integer = 0

    ''' <summary>A WebData with every field set and both kinds of spec.</summary>
    Public Shared ReadOnly Sample As XElement =
        <WebData>
            <Specs>
                <ArrayOfClsSpec xmlns:xsd="http://www.w3.org/2001/XMLSchema" xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance">
                    <clsSpec xsi:type="clsSpecValue"><Name>Weight</Name><Value>5 kg</Value></clsSpec>
                    <clsSpec xsi:type="clsSpecMinMax"><Name>Temperature</Name><Min>-10</Min><Max>40</Max></clsSpec>
                </ArrayOfClsSpec>
            </Specs>
            <Other><URL>http://example.com/item</URL><Colours>#FF0000,#00FF00</Colours></Other>
            <SpecialOffer><SPNo>3</SPNo><Description>Half price</Description><DateFrom>2024-03-15</DateFrom><DateTo>2024-04-01</DateTo></SpecialOffer>
        </WebData>

    ''' <summary>
    ''' With bAnswerSettings False, nothing handles SettingsAction. The form is shown and pending
    ''' messages run, so that handles exist before a test focuses or draws a control.
    ''' </summary>
    Public Sub New(Optional ByVal bAnswerSettings As Boolean = True)
        J2.oApp = Form
        If bAnswerSettings Then AddHandler Plugin.SettingsAction, AddressOf Plugin_SettingsAction
        AddHandler Plugin.WebDataChanged, Sub() Changes += 1
        Form.Controls.Add(Plugin)
        Form.Show()
        Application.DoEvents()
    End Sub

    Private Sub Plugin_SettingsAction(ByVal oPlugin As iJ2BasePI, ByRef e As PluginSettingsEventArgs)
        Actions.Add(New PluginSettingsEventArgs With {.SettingAction = e.SettingAction, .Plugin = e.Plugin, .SettingName = e.SettingName, .SettingValue = e.SettingValue})
        ' SaveSettings is only recorded; its SettingValue holds the XML the plug-in wants kept.
        If e.SettingAction = PluginSettingsEventArgs.enumSettingAction.OpenSettings Then e.SettingValue = Settings
    End Sub

    Public Function Find(Of T As Control)(ByVal sName As String) As T
        ' Searches the whole control tree and throws unless exactly one control has that name.
        Return CType(Plugin.Controls.Find(sName, True).Single(), T)
    End Function

    ''' <summary>Selects all of the box and types the text over it one character at a time, as a user does.</summary>
    Public Function Type(ByVal sBox As String, ByVal sText As String) As TextBox
        Dim oBox As TextBox = Find(Of TextBox)(sBox)
        ' Each character is a separate edit, so myTextBox checks its RegExOnLine pattern after
        ' every one and drops a character that breaks it. The first character replaces the whole
        ' selected text.
        oBox.SelectAll()
        For Each c As Char In sText
            oBox.SelectedText = c
            oBox.SelectionStart = oBox.TextLength
        Next
        Return oBox
    End Function

    ''' <summary>Sets WebData while a timer closes the message box it may show; returns that message.</summary>
    Public Function LoadClosingMessage(ByVal sWebData As String) As String
        Dim sMessage As String = Nothing
        ' The message box is modal and blocks the setter, but a WinForms timer still ticks inside
        ' its message loop. The timer reads the text from the non-public msgbox_text field, then
        ' closes every open form except the host's. sMessage stays Nothing when no box appears,
        ' and disposing the timer stops it once the setter returns.
        Using oTimer As New Timer With {.Interval = 200}
            AddHandler oTimer.Tick, Sub()
                                        For Each oBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot Form).ToList()
                                            sMessage = CStr(oBox.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oBox))
                                            oBox.Close()
                                        Next
                                    End Sub
            oTimer.Start()
            Plugin.WebData = sWebData
        End Using
        Return sMessage
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        ' J2.oApp is shared by every test, which is why the assembly turns off parallel test runs
        ' and each host clears it.
        J2.oApp = Nothing
    End Sub
End Class
