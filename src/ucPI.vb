' A WinForms user control that edits one XML document holding a spec collection, a URL and colour
' text, and special-offer fields, and exposes that document through the WebData property. Reading
' WebData builds the XML from the current controls and _SpecCollection. Setting it parses the XML
' back into the controls, while _UpdatingWebData holds back change notifications. Edits to any
' bound control or to the spec editor refresh _LastValue and raise WebDataChanged. Settings are
' fetched lazily from the host through the SettingsAction event, and the settings calls throw if
' that event has no handler.
Imports J2

''' <summary>
''' DefaultBindingProperty makes WebData the property that simple data binding targets for this
''' control.
''' </summary>
<System.ComponentModel.DefaultBindingProperty("WebData")> Public Class ucPI
    Implements J2BasePI.iJ2BasePI, IBSPI.IIBSPI, IBSPI.iWebData, J2BasePI.iJ2BaseSettingsPI, J2BasePI.iUserControl

#Region "iWebData Implementation"
    Public Event WebDataChanged(ByVal sender As Object, ByVal e As EventArgs) Implements IBSPI.iWebData.WebDataChanged

    ''' <summary>
    ''' Holds the last XML string applied or emitted. Because Nothing &amp; "" gives "", a Nothing
    ''' value and an empty string compare equal in the setter's check.
    ''' </summary>
    Dim _LastValue As String = Nothing
    ''' <summary>
    ''' True only while the setter writes into the controls, so the TextChanged and spec-editor
    ''' handlers do not raise WebDataChanged for those writes.
    ''' </summary>
    Dim _UpdatingWebData As Boolean = False

    Public Property WebData As String Implements IBSPI.iWebData.WebData
        Get
            Dim xml As XElement = <WebData></WebData>
            ' The serialized collection is parsed into an element so it nests inside Specs. The
            ' setter reads it back as an ArrayOfClsSpec child of Specs.
            Dim xmlSpec As XElement = <Specs><%= XElement.Parse(J2.SerializeToXML(Of SpecCollection)(_SpecCollection)) %></Specs>

            Dim xmlOther As XElement = <Other></Other>

            ' Empty fields are left out, and the setter turns a missing element into empty text.
            ' The check runs on the untrimmed text, so whitespace-only text still writes an empty
            ' element.
            If Not txtURL.Text.IsNullOrEmpty Then xmlOther.Add(<URL><%= txtURL.Text.Trim() %></URL>)
            If Not txtColours.Text.IsNullOrEmpty Then xmlOther.Add(<Colours><%= txtColours.Text.Trim() %></Colours>)

            Dim xmlSpecialOffer As XElement = <SpecialOffer></SpecialOffer>
            ' SPNo is always written, even when every other offer field is empty.
            xmlSpecialOffer.Add(<SPNo><%= spnSPNo.Value %></SPNo>)
            If Not txtSpecialOffer.Text.IsNullOrEmpty Then xmlSpecialOffer.Add(<Description><%= txtSpecialOffer.Text.Trim() %></Description>)
            ' Dates on or before 1/1/1990 are left out. The setter parses dates by fixed positions
            ' (year 0-3, month 5-6, day 8-9), so the written format must keep that layout.
            If Not txtDateFrom.Text.IsNullOrEmpty AndAlso txtDateFrom.Value > #1/1/1990# Then xmlSpecialOffer.Add(<DateFrom><%= txtDateFrom.Value.SortableDateFormat() %></DateFrom>)
            If Not txtDateTo.Text.IsNullOrEmpty AndAlso txtDateTo.Value > #1/1/1990# Then xmlSpecialOffer.Add(<DateTo><%= txtDateTo.Value.SortableDateFormat() %></DateTo>)

            xml.Add(xmlSpec)
            xml.Add(xmlOther)
            xml.Add(xmlSpecialOffer)

            Return xml.ToString()
        End Get
        Set(value As String)
            'If the value is IDENTICAL to what the controls hold then skip update!
            If Not (_LastValue & "").Equals(value & "") Then
                _UpdatingWebData = True
                _LastValue = value
                Try

                    Dim xml As XElement = <WebData></WebData>
                    Try
                        ' Text that is not XML falls back to an empty WebData root. Every section
                        ' below then takes its defaults and clears the controls instead of
                        ' failing.
                        xml = XElement.Parse(value)
                    Catch
                        xml = <WebData></WebData>
                    End Try


                    '#################
                    '  Specs Updating - SpecsCollectionEditor.Collection
                    '#################
                    Dim xmlSpec As XElement = xml.Elements(<Specs></Specs>.Name).DefaultIfEmpty(<Specs></Specs>).Single
                    ' Each DefaultIfEmpty(...).Single call supplies a placeholder when the element
                    ' is missing. A duplicated element makes Single throw into the outer Catch,
                    ' which leaves the fields already set and the new _LastValue in place.
                    Dim xmlSpecArray As XElement = xmlSpec.Elements(<ArrayOfClsSpec></ArrayOfClsSpec>.Name).DefaultIfEmpty(<ArrayOfClsSpec></ArrayOfClsSpec>).Single
                    ' Replaces _SpecCollection with a new instance and hands that same object to
                    ' the editor.
                    _SpecCollection = J2.DeserializeFromXML(Of SpecCollection)(xmlSpecArray.ToString())
                    ucSpecsCollectionEditor.Collection = _SpecCollection

                    '################# 
                    '  Other Updating
                    '#################
                    Dim xmlOther As XElement = xml.Elements(<Other></Other>.Name).DefaultIfEmpty(<Other></Other>).Single
                    txtURL.Text = xmlOther.Elements(<URL></URL>.Name).DefaultIfEmpty(<URL></URL>).Single.Value.Trim
                    txtColours.Text = xmlOther.Elements(<Colours></Colours>.Name).DefaultIfEmpty(<Colours></Colours>).Single.Value.Trim

                    '#################
                    '  Special_Offer Updating
                    '#################
                    Dim xmlSO As XElement = xml.Elements(<SpecialOffer></SpecialOffer>.Name).DefaultIfEmpty(<SpecialOffer></SpecialOffer>).Single
                    ' A missing SPNo defaults to 1. Non-numeric text makes CInt throw into the
                    ' outer Catch.
                    spnSPNo.Value = CInt(xmlSO.Elements(<SPNo></SPNo>.Name).DefaultIfEmpty(<SPNo>1</SPNo>).Single.Value.Trim)

                    txtSpecialOffer.Text = xmlSO.Elements(<Description></Description>.Name).DefaultIfEmpty(<Description></Description>).Single.Value.Trim
                    Dim sDate As String = xmlSO.Elements(<DateFrom></DateFrom>.Name).DefaultIfEmpty(<DateFrom>1900-01-01</DateFrom>).Single.Value.Trim
                    ' A missing DateFrom yields "1900-01-01", which becomes New Date(1900, 1, 1).
                    ' The getter later drops that value because it is not after 1/1/1990, so an
                    ' absent date round-trips as absent.
                    txtDateFrom.Value = New Date(CInt(sDate.Substring(0, 4)), CInt(sDate.Substring(5, 2)), CInt(sDate.Substring(8, 2)))
                    sDate = xmlSO.Elements(<DateTo></DateTo>.Name).DefaultIfEmpty(<DateTo>1900-01-01</DateTo>).Single.Value.Trim
                    txtDateTo.Value = New Date(CInt(sDate.Substring(0, 4)), CInt(sDate.Substring(5, 2)), CInt(sDate.Substring(8, 2)))

                Catch ex As Exception
                    MsgBox("Unable to extract data from WebData!" & Environment.NewLine & Environment.NewLine & ex.GetFullErrorMessage(True))
                Finally
                    ' Runs even after a failure, so later edits notify again. The setter itself
                    ' never raises WebDataChanged.
                    _UpdatingWebData = False
                End Try
            End If
        End Set
    End Property
#End Region

#Region "iJ2BasePI Implementation"
    Private Sub PluginInitialized() Implements J2BasePI.iJ2BasePI.PluginInitialized

    End Sub

    ''' <summary>
    ''' Cached on the first GetSettings call and reused after that.
    ''' </summary>
    Friend _Settings As clsPluginSettings = Nothing

    ''' <summary>
    ''' Reading SortOrder or Enabled can raise SettingsAction, and it throws if the host supplies no
    ''' handler or no settings.
    ''' </summary>
    ReadOnly Property SortOrder As Byte Implements J2BasePI.iJ2BasePI.SortOrder
        Get
            GetSettings()
            Return _Settings.SortOrder
        End Get
    End Property
    ReadOnly Property Enabled() As Boolean
        Get
            GetSettings()
            Return _Settings.Enabled
        End Get

    End Property

    ReadOnly Property AboutAuthor() As String Implements J2BasePI.iJ2BasePI.AboutAuthor
        Get
            Return "Northwind Labs Development Team"
        End Get
    End Property
    ReadOnly Property AboutCopyright() As String Implements J2BasePI.iJ2BasePI.AboutCopyright
        Get
            Return "© Northwind Labs"
        End Get
    End Property
    ReadOnly Property AboutDescription() As String Implements J2BasePI.iJ2BasePI.AboutDescription
        Get
            Return "GUI for CALMENO XML Web Data"
        End Get
    End Property
    ReadOnly Property AboutFullName() As String Implements J2BasePI.iJ2BasePI.AboutFullName
        Get
            Return "CALMENO XML Web Data"
        End Get
    End Property
    ReadOnly Property AboutDate() As Date Implements J2BasePI.iJ2BasePI.AboutDate
        Get
            Return Reflection.Assembly.GetExecutingAssembly.LastWriteTime()
        End Get
    End Property
    ReadOnly Property AboutVersion() As Version Implements J2BasePI.iJ2BasePI.AboutVersion
        Get
            Return Reflection.Assembly.GetExecutingAssembly.AssemblyVersion
        End Get
    End Property
    ReadOnly Property DLLFile() As String Implements J2BasePI.iJ2BasePI.DLLFile
        Get
            Return New IO.FileInfo(Reflection.Assembly.GetExecutingAssembly.Location).FullName
        End Get
    End Property
    ''' <summary>
    ''' Shadows hides the base UserControl.ContextMenuStrip. The menu is built on first access and
    ''' the same instance is reused afterwards.
    ''' </summary>
    Private Shadows _ContextMenuStrip As System.Windows.Forms.ContextMenuStrip = Nothing
    Public Shadows ReadOnly Property ContextMenuStrip() As System.Windows.Forms.ContextMenuStrip Implements J2BasePI.iJ2BasePI.ContextMenuStrip
        Get
            If _ContextMenuStrip Is Nothing Then
                _ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
                _ContextMenuStrip.Items.Add(New System.Windows.Forms.ToolStripMenuItem("Copy XML Data to Clipboard", Nothing, AddressOf CopyXMLToClipboard))
                _ContextMenuStrip.Items.Add(New System.Windows.Forms.ToolStripMenuItem("Override Plugin Data from XML Clipboard", Nothing, AddressOf OverridePluginDataFromXMLClipboard))

            End If
            Return _ContextMenuStrip
        End Get
    End Property
    ReadOnly Property ToolTipText() As String Implements J2BasePI.iJ2BasePI.ToolTipText
        Get
            Return AboutDescription()
        End Get

    End Property
    ReadOnly Property UID As Guid Implements J2BasePI.iJ2BasePI.UID
        Get
            Return Guid.Parse("87a2ece7-c2fd-4ef9-a2fb-7366a60f71a9")
        End Get
    End Property

    ReadOnly Property Logo As System.Drawing.Image Implements J2BasePI.iJ2BasePI.Logo
        Get
            Return My.Resources.CC_WebData
        End Get
    End Property

    ReadOnly Property Name() As String Implements J2BasePI.iJ2BasePI.Name
        Get
            Return AboutFullName()
        End Get
    End Property

    Public Event PropertyGridSettings(ByVal s As Object, ByVal e As System.ComponentModel.CancelEventArgs) Implements J2BasePI.iJ2BaseSettingsPI.PropertyGridSettings
    Public Event SettingsAction(ByVal Plugin As J2BasePI.iJ2BasePI, ByRef e As J2BasePI.PluginSettingsEventArgs) Implements J2BasePI.iJ2BaseSettingsPI.SettingsAction

    ''' <summary>
    ''' Assigning Nothing to an enum gives its zero value.
    ''' </summary>
    Public Property enuSettingsType As J2BasePI.App_Library.enumPluginSettingsType = Nothing Implements J2BasePI.iJ2BaseSettingsPI.enuSettingsType
    Property GetSuffixName As String = "" Implements J2BasePI.iJ2BaseSettingsPI.GetSuffixName

    Friend Sub RaiseSettingAction(ByRef e As J2BasePI.PluginSettingsEventArgs)
        ' SettingsActionEvent is the hidden delegate field behind the event. It is Nothing when no
        ' handler is attached, and in that case the code throws instead of skipping silently.
        If SettingsActionEvent IsNot Nothing Then
            RaiseEvent SettingsAction(Me, e)
        Else
            Throw New Exception("Event 'SettingsAction' is not handled!")
        End If
    End Sub

    ''' <summary>
    ''' Loads the settings with OpenSettings, then raises PropertyGridSettings with Cancel preset to
    ''' True. Only a handler that sets Cancel to False causes a save, which reuses the same args
    ''' with SaveSettings. If the host returns no value, nothing further happens.
    ''' </summary>
    Sub EditSettings() Implements J2BasePI.iJ2BaseSettingsPI.EditSettings
        Dim Settings As clsPluginSettings = Nothing
        Dim a As New J2BasePI.PluginSettingsEventArgs With {.SettingAction = J2BasePI.PluginSettingsEventArgs.enumSettingAction.OpenSettings, .Plugin = Me, .SettingName = "General"}
        RaiseSettingAction(a)
        If Not a.SettingValue Is Nothing Then
            Settings = clsPluginSettings.DeserializeFromXML(a.SettingValue)

            Dim ev As New System.ComponentModel.CancelEventArgs With {.Cancel = True}
            RaiseEvent PropertyGridSettings(Settings, ev)
            If ev.Cancel = False Then
                a.SettingValue = Settings.SerializeToXML
                a.SettingAction = J2BasePI.PluginSettingsEventArgs.enumSettingAction.SaveSettings
                RaiseSettingAction(a)
            End If
        End If
    End Sub

    Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnMenu.Click
        ' Uses the shadowed property, so the lazily built plugin menu is shown at the mouse
        ' position.
        ContextMenuStrip.Show(MousePosition)

    End Sub

    Private Sub CopyXMLToClipboard()
        My.Computer.Clipboard.SetText(WebData)
    End Sub

    Private Sub OverridePluginDataFromXMLClipboard()
        ' Clipboard text that is not XML is reported and leaves the data as it is.
        Try
            ' Parsing first rejects non-XML text before the setter sees it. ToString then passes
            ' the setter a normalised string.
            WebData = XElement.Parse(My.Computer.Clipboard.GetText).ToString()
        Catch ex As Exception
            MsgBox("Unable to extract data from WebData!" & Environment.NewLine & Environment.NewLine & ex.GetFullErrorMessage(True))
            Exit Sub
        End Try
        ' Rebuilds the collection from the editor and raises WebDataChanged, because
        ' _UpdatingWebData is False again by now. The host is notified even when the setter
        ' skipped an identical value.
        SpecsChanged()
    End Sub
#End Region

    Private Sub ucPI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Setup runs only when oApp is set. Otherwise the editor gets no types and no handlers,
        ' and the initial WebData round-trip is skipped.
        If oApp IsNot Nothing Then


            LoadAvailableLists()

            ucSpecsCollectionEditor.Types = New Type() {New myTypeNameDelegator(GetType(clsSpecValue)), New myTypeNameDelegator(GetType(clsSpecMinMax))}
            AddHandler ucSpecsCollectionEditor.ItemAdded, AddressOf SpecsChanged
            AddHandler ucSpecsCollectionEditor.ItemRemoved, AddressOf SpecsChanged
            AddHandler ucSpecsCollectionEditor.CollectItemPropertyChanged, AddressOf SpecsChanged

            ' Reads the XML from the current state and writes it back. While _LastValue is still
            ' Nothing this runs the setter, which pushes _SpecCollection into the editor. It also
            ' normalises the controls, for example by turning empty dates into 1900-01-01.
            WebData = WebData()


        End If
    End Sub
    ''' <summary>
    ''' Shared by the getter, the setter and SpecsChanged. The setter replaces this instance, while
    ''' SpecsChanged refills it in place.
    ''' </summary>
    Private _SpecCollection As New SpecCollection
    Private Sub SpecsChanged()
        ' Refilled from the editor's items so the serialized order matches the editor.
        _SpecCollection.Clear()
        For Each oItm As clsSpec In ucSpecsCollectionEditor.GetCollectionItems
            _SpecCollection.Add(oItm)
        Next
        If Not _UpdatingWebData Then
            ' Storing the emitted XML means that when the host writes the same string back, the
            ' setter skips it.
            _LastValue = WebData
            RaiseEvent WebDataChanged(Me, EventArgs.Empty)
        End If
    End Sub


#Region "Local Routines"


    Private Sub LoadAvailableLists()

    End Sub


    ''' <summary>
    ''' Only the first call contacts the host. It throws when the host returns no value, and
    ''' RaiseSettingAction throws when there is no handler.
    ''' </summary>
    Private Sub GetSettings()
        If _Settings Is Nothing Then
            Dim a As New J2BasePI.PluginSettingsEventArgs With {.SettingAction = J2BasePI.PluginSettingsEventArgs.enumSettingAction.OpenSettings, .Plugin = Me, .SettingName = "General"}
            RaiseSettingAction(a)
            If Not a.SettingValue Is Nothing Then
                _Settings = clsPluginSettings.DeserializeFromXML(a.SettingValue)
            Else
                Throw New Exception("Could not get Settigns for this Plugin!")

            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' One handler serves all six input controls and follows the same notify rule as SpecsChanged.
    ''' </summary>
    Private Sub WebDataValueChanged(sender As Object, e As EventArgs) Handles spnSPNo.TextChanged, txtURL.TextChanged, txtColours.TextChanged, txtSpecialOffer.TextChanged, txtDateTo.TextChanged, txtDateFrom.TextChanged
        If Not _UpdatingWebData Then
            _LastValue = WebData
            RaiseEvent WebDataChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' txtColours is handled both here and in WebDataValueChanged. This handler passes the raw,
    ''' untrimmed text to the colour display.
    ''' </summary>
    Private Sub TxtColours_TextChanged(sender As Object, e As EventArgs) Handles txtColours.TextChanged
        UcColoursDisplay1.HTMLColours = txtColours.Text
    End Sub
End Class
