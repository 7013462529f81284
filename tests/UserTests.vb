Imports System.ComponentModel
Imports CC_WebData_PI
Imports J2BasePI
Imports Xunit

''' <summary>What a user does on the shown control, and the rules it rests on.</summary>
Public Class UserTests

    <Fact>
    Public Sub WebDataChanged_RaisedByEachUserEdit()
        Using oHost As New PluginHost()
            ' Each box gets one character, including the date boxes, where "1" is not yet a whole
            ' date; a change is counted for every one.
            For Each sBox As String In {"txtURL", "txtColours", "txtSpecialOffer", "txtDateFrom", "txtDateTo"}
                Dim iBefore As Integer = oHost.Changes
                oHost.Type(sBox, "1")
                Assert.True(oHost.Changes > iBefore, sBox)
            Next
            Dim iCount As Integer = oHost.Changes
            ' A step of the spinner counts as a user edit too.
            oHost.Find(Of NumericUpDown)("spnSPNo").UpButton()
            Assert.True(oHost.Changes > iCount)
        End Using
    End Sub

    <Fact>
    Public Sub WebData_LoadRaisesNoChange_AndWhatTheControlsHoldIsNotLoadedAgain()
        Using oHost As New PluginHost()
            oHost.Plugin.WebData = PluginHost.Sample.ToString()
            ' A load from the host raises no WebDataChanged.
            Assert.Equal(0, oHost.Changes)
            Dim txtURL As TextBox = oHost.Type("txtURL", "http://example.com/other ")
            ' Setting WebData to what it already reads does not reload the boxes. The URL keeps
            ' its trailing space, which the written WebData trims; a different text, as below,
            ' does reload them.
            oHost.Plugin.WebData = oHost.Plugin.WebData
            Assert.Equal("http://example.com/other ", txtURL.Text)
            oHost.Plugin.WebData = PluginHost.Sample.ToString()
            Assert.Equal("http://example.com/item", txtURL.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Specs_AddEditAndRemove()
        Using oHost As New PluginHost()
            Dim cboTypes As ComboBox = oHost.Find(Of ComboBox)("cboTypes")
            Dim lstItems As ListBox = oHost.Find(Of ListBox)("lstItems")
            ' The add choices drop the cls prefix of the spec classes, as myTypeNameDelegator
            ' names them.
            Assert.Equal({"SpecValue", "SpecMinMax"}, cboTypes.Items.Cast(Of String))
            ' SetValue on a property descriptor raises the ValueChanged the editor listens to, as
            ' a PropertyGrid edit would.
            Dim Edit = Sub(sProperty As String, sValue As String) TypeDescriptor.GetProperties(lstItems.SelectedItem)(sProperty).SetValue(lstItems.SelectedItem, sValue)

            cboTypes.SelectedIndex = 0
            oHost.Find(Of Button)("btnAdd").PerformClick()
            Edit("Name", "Weight")
            Edit("Value", "5 kg")
            cboTypes.SelectedIndex = 1
            oHost.Find(Of Button)("btnAdd").PerformClick()
            Edit("Name", "Temperature")
            Edit("Min", "-10")
            Edit("Max", "40")
            ' Two adds and five property edits make seven changes.
            Assert.Equal(7, oHost.Changes)
            ' The result is exactly the Specs element of the sample, attributes included.
            Assert.True(XNode.DeepEquals(PluginHost.Sample.<Specs>.Single(), XElement.Parse(oHost.Plugin.WebData).<Specs>.Single()))

            lstItems.SelectedIndex = 0
            oHost.Find(Of Button)("btnRemove").PerformClick()
            ' Removing the selected first item is the eighth change and leaves only Temperature.
            Assert.Equal(8, oHost.Changes)
            Assert.Equal({"Temperature"}, XElement.Parse(oHost.Plugin.WebData).<Specs>...<Name>.Select(Function(x) x.Value))
        End Using
    End Sub

    <Fact>
    Public Sub Colours_ShowAsSwatches()
        Using oHost As New PluginHost()
            ' The colours tab is selected so the swatch display is on the visible page when it is
            ' drawn.
            oHost.Find(Of TabControl)("MyTabControl1").SelectedIndex = 1
            oHost.Type("txtColours", "#FF0000,#0000FF,#00F")
            Dim oDisplay As Control = oHost.Find(Of Control)("UcColoursDisplay1")
            Using oImage As New Bitmap(oDisplay.Width, oDisplay.Height)
                oDisplay.DrawToBitmap(oImage, New Rectangle(Point.Empty, oImage.Size))
                ' The first swatch starts at x 0, and the second starts one swatch width and a
                ' 3-pixel gap later. #00F is skipped, so x 49, where a third swatch would be,
                ' shows the background.
                Assert.Equal(Color.Red.ToArgb(), oImage.GetPixel(5, 5).ToArgb())
                Assert.Equal(Color.Blue.ToArgb(), oImage.GetPixel(27, 5).ToArgb())
                Assert.Equal(oDisplay.BackColor.ToArgb(), oImage.GetPixel(49, 5).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Colours_AMalformedListIsFlaggedOnLeavingTheBox()
        Using oHost As New PluginHost()
            oHost.Find(Of TabControl)("MyTabControl1").SelectedIndex = 1
            Dim txtColours As TextBox = oHost.Find(Of TextBox)("txtColours")
            txtColours.Focus()
            ' #FF0000,#00 passes the per-edit pattern but fails the whole-text one. That pattern
            ' is checked only when focus moves to another box and Leave fires.
            oHost.Type("txtColours", "#FF0000,#00")
            oHost.Find(Of TextBox)("txtURL").Focus()
            Assert.NotEqual(SystemColors.Window, txtColours.BackColor)
            txtColours.Focus()
            ' A complete list sets the back colour back to Window on the next Leave.
            oHost.Type("txtColours", "#FF0000,#00FF00")
            oHost.Find(Of TextBox)("txtURL").Focus()
            Assert.Equal(SystemColors.Window, txtColours.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub SpecialOffer_NumberDescriptionAndDatesTypedDayFirst()
        Using oHost As New PluginHost()
            oHost.Find(Of TabControl)("MyTabControl1").SelectedIndex = 2
            For i As Integer = 1 To 6
                oHost.Find(Of NumericUpDown)("spnSPNo").UpButton()
            Next
            oHost.Type("txtSpecialOffer", "Summer sale")
            ' The trailing x is refused by the date box's per-edit pattern, so it never enters the
            ' text.
            Assert.Equal("15.3.2024", oHost.Type("txtDateFrom", "15.3.2024x").Text)
            oHost.Type("txtDateTo", "1-4-2024")
            Dim xSO As XElement = XElement.Parse(oHost.Plugin.WebData).<SpecialOffer>.Single()
            Assert.Equal("6", xSO.<SPNo>.Value)
            Assert.Equal("Summer sale", xSO.<Description>.Value)
            ' Dots and dashes work as separators, and the first number is always read as the day.
            Assert.Equal("2024-03-15", xSO.<DateFrom>.Value)
            Assert.Equal("2024-04-01", xSO.<DateTo>.Value)
        End Using
    End Sub

    <Fact>
    Public Sub Dates_Before1990_AreLeftOut()
        Using oHost As New PluginHost()
            Dim xData As New XElement(PluginHost.Sample)
            ' DateTo is removed from the loaded data, so that no DateTo can come from the load.
            xData.<SpecialOffer>.<DateTo>.Remove()
            oHost.Plugin.WebData = xData.ToString()
            oHost.Type("txtDateFrom", "1/1/1985")
            Dim xSO As XElement = XElement.Parse(oHost.Plugin.WebData).<SpecialOffer>.Single()
            ' The early date typed here is left out of WebData, as if the box were empty.
            Assert.Empty(xSO.<DateFrom>)
            Assert.Empty(xSO.<DateTo>)
        End Using
    End Sub

    <Fact>
    Public Sub WebData_BadSPNoOrShortDate_ShowsTheErrorAndKeepsFieldsAlreadySet()
        Using oHost As New PluginHost()
            Dim xData As New XElement(PluginHost.Sample)
            xData.<SpecialOffer>.<SPNo>.Value = "x"
            ' A bad SPNo stops the load with a message box. The URL in Other, read before
            ' SpecialOffer, is set, while Description, read after SPNo, is not.
            Assert.StartsWith("Unable to extract data from WebData!", oHost.LoadClosingMessage(xData.ToString()))
            Assert.Equal("http://example.com/item", oHost.Find(Of TextBox)("txtURL").Text)
            Assert.Equal("", oHost.Find(Of TextBox)("txtSpecialOffer").Text)

            xData = New XElement(PluginHost.Sample)
            xData.<SpecialOffer>.<DateFrom>.Value = "2024-3"
            ' An incomplete date also fails, after Description has been set.
            Assert.StartsWith("Unable to extract data from WebData!", oHost.LoadClosingMessage(xData.ToString()))
            Assert.Equal("Half price", oHost.Find(Of TextBox)("txtSpecialOffer").Text)
            ' Neither failed load raised WebDataChanged.
            Assert.Equal(0, oHost.Changes)
        End Using
    End Sub

    <Fact>
    Public Sub Menu_CopyPutsWebDataOnTheClipboard()
        Using oHost As New PluginHost()
            oHost.Plugin.WebData = PluginHost.Sample.ToString()
            oHost.Find(Of Button)("btnMenu").PerformClick()
            ' btnMenu opens the plug-in's ContextMenuStrip; its first item copies WebData to the
            ' clipboard.
            CType(oHost.Plugin, iJ2BasePI).ContextMenuStrip.Items(0).PerformClick()
            Assert.Equal(oHost.Plugin.WebData, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub Menu_OverrideLoadsTheClipboardAndRaisesWebDataChanged()
        Using oHost As New PluginHost()
            Clipboard.SetText(PluginHost.Sample.ToString())
            oHost.Find(Of Button)("btnMenu").PerformClick()
            ' The second item loads the clipboard text as WebData and, unlike a load by the host,
            ' raises WebDataChanged once.
            CType(oHost.Plugin, iJ2BasePI).ContextMenuStrip.Items(1).PerformClick()
            Assert.Equal("http://example.com/item", oHost.Find(Of TextBox)("txtURL").Text)
            Assert.Equal(1, oHost.Changes)
            Assert.True(XNode.DeepEquals(PluginHost.Sample, XElement.Parse(oHost.Plugin.WebData)))
        End Using
    End Sub

End Class
