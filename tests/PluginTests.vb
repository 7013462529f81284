Imports CC_WebData_PI
Imports J2BasePI
Imports Xunit

''' <summary>What the host reads from and hands to the plug-in.</summary>
Public Class PluginTests

    <Fact>
    Public Sub Identity_IsWhatTheHostReads()
        Using oHost As New PluginHost()
            Dim oPlugin As iJ2BasePI = oHost.Plugin
            ' These texts are what a host shows: the example host puts Name and AboutVersion in
            ' its title and ToolTipText on its tool-strip button.
            Assert.Equal("CALMENO XML Web Data", oPlugin.Name)
            Assert.Equal(oPlugin.AboutFullName, oPlugin.Name)
            Assert.Equal("GUI for CALMENO XML Web Data", oPlugin.ToolTipText)
            Assert.Equal(oPlugin.AboutDescription, oPlugin.ToolTipText)
            Assert.Equal("Northwind Labs Development Team", oPlugin.AboutAuthor)
            Assert.Equal("© Northwind Labs", oPlugin.AboutCopyright)
            ' AboutVersion comes from the plug-in assembly, and AboutDate is the last write time
            ' of the file DLLFile names, so DLLFile must point at the DLL itself.
            Assert.Equal(GetType(ucPI).Assembly.GetName().Version, oPlugin.AboutVersion)
            Assert.Equal(IO.File.GetLastWriteTime(oPlugin.DLLFile), oPlugin.AboutDate)
            Assert.Equal("CCWebDataPI.dll", IO.Path.GetFileName(oPlugin.DLLFile))
            Assert.Equal(New Guid("87a2ece7-c2fd-4ef9-a2fb-7366a60f71a9"), oPlugin.UID)
            Assert.Equal(New Size(16, 16), oPlugin.Logo.Size)
            Assert.NotNull(oHost.Find(Of Button)("btnMenu").Image)
        End Using
    End Sub

    <Fact>
    Public Sub Settings_ComeFromSettingsAction()
        Using oHost As New PluginHost()
            ' 3 and False are the test host's values, not the clsPluginSettings defaults of 0 and
            ' True.
            Assert.Equal(CByte(3), CType(oHost.Plugin, iJ2BasePI).SortOrder)
            Assert.False(oHost.Plugin.Enabled)
            ' Single shows that the two reads together raised one OpenSettings, named General,
            ' whose Plugin is the control itself.
            Dim oAction As PluginSettingsEventArgs = oHost.Actions.Single()
            Assert.Equal(PluginSettingsEventArgs.enumSettingAction.OpenSettings, oAction.SettingAction)
            Assert.Equal("General", oAction.SettingName)
            Assert.Same(oHost.Plugin, oAction.Plugin)
        End Using
    End Sub

    <Fact>
    Public Sub Settings_WithoutHandlerOrValue_Throw()
        Using oHost As New PluginHost(bAnswerSettings:=False)
            ' Assert.Throws(Of Exception) passes only for that exact type, so the plug-in throws a
            ' plain Exception here, not a subclass.
            Assert.Equal("Event 'SettingsAction' is not handled!", Assert.Throws(Of Exception)(Function() oHost.Plugin.SortOrder).Message)
        End Using
        ' Settings is set after the constructor has shown the form, yet Nothing is still what the
        ' plug-in receives. So the plug-in asks for its settings when a property is first read,
        ' not when it is shown.
        Using oHost As New PluginHost() With {.Settings = Nothing}
            Assert.Equal("Could not get Settigns for this Plugin!", Assert.Throws(Of Exception)(Function() oHost.Plugin.Enabled).Message)
        End Using
    End Sub

    <Fact>
    Public Sub EditSettings_SavesOnlyWhenTheHandlerClearsCancel()
        Using oHost As New PluginHost()
            Dim bAccept As Boolean = False
            AddHandler oHost.Plugin.PropertyGridSettings, Sub(s, e)
                                                              ' The handler gets the plug-in's clsPluginSettings
                                                              ' as s. Editing it alone saves nothing, because
                                                              ' Cancel arrives True and nothing is saved until a
                                                              ' handler clears it.
                                                              Dim oSettings As clsPluginSettings = s
                                                              ' Still 3 on the second call, so the change to 9
                                                              ' made during the cancelled edit was not kept.
                                                              Assert.Equal(CByte(3), oSettings.SortOrder)
                                                              oSettings.SortOrder = 9
                                                              If bAccept Then e.Cancel = False
                                                          End Sub
            oHost.Plugin.EditSettings()
            Assert.DoesNotContain(oHost.Actions, Function(a) a.SettingAction = PluginSettingsEventArgs.enumSettingAction.SaveSettings)

            bAccept = True
            oHost.Plugin.EditSettings()
            Dim oSave As PluginSettingsEventArgs = oHost.Actions.Last()
            Assert.Equal(PluginSettingsEventArgs.enumSettingAction.SaveSettings, oSave.SettingAction)
            Assert.Equal("General", oSave.SettingName)
            ' The saved XML holds the edited SortOrder and the untouched Enabled.
            Assert.Equal(CByte(9), clsPluginSettings.DeserializeFromXML(oSave.SettingValue).SortOrder)
            Assert.False(clsPluginSettings.DeserializeFromXML(oSave.SettingValue).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub WebData_WritesTheFieldsAsTyped()
        Using oHost As New PluginHost()
            ' Typed with spaces around it; WebData writes the URL trimmed.
            oHost.Type("txtURL", " http://example.com/a ")
            oHost.Type("txtColours", "#00FF00")
            oHost.Find(Of NumericUpDown)("spnSPNo").Value = 2
            oHost.Type("txtSpecialOffer", "Two for one")
            ' Typed day first, and written back in the yyyy-MM-dd order with the first typed
            ' number as the day.
            oHost.Type("txtDateFrom", "5/6/2024")
            Dim xml As XElement = XElement.Parse(oHost.Plugin.WebData)
            ' An empty spec list still writes an empty ArrayOfClsSpec, while an empty date box
            ' writes no DateTo element at all.
            Assert.Empty(xml.<Specs>.<ArrayOfClsSpec>.Elements())
            Assert.Equal("http://example.com/a", xml.<Other>.<URL>.Value)
            Assert.Equal("#00FF00", xml.<Other>.<Colours>.Value)
            Assert.Equal("2", xml.<SpecialOffer>.<SPNo>.Value)
            Assert.Equal("Two for one", xml.<SpecialOffer>.<Description>.Value)
            Assert.Equal("2024-06-05", xml.<SpecialOffer>.<DateFrom>.Value)
            Assert.Empty(xml.<SpecialOffer>.<DateTo>)
        End Using
    End Sub

    <Fact>
    Public Sub WebData_LoadsEveryFieldAndReadsBackTheSame()
        Using oHost As New PluginHost()
            oHost.Plugin.WebData = PluginHost.Sample.ToString()
            Assert.Equal("http://example.com/item", oHost.Find(Of TextBox)("txtURL").Text)
            Assert.Equal("#FF0000,#00FF00", oHost.Find(Of TextBox)("txtColours").Text)
            Assert.Equal(3D, oHost.Find(Of NumericUpDown)("spnSPNo").Value)
            Assert.Equal("Half price", oHost.Find(Of TextBox)("txtSpecialOffer").Text)
            Assert.Equal(#3/15/2024#, oHost.Find(Of J2.myDateTimePicker)("txtDateFrom").Value)
            Assert.Equal(#4/1/2024#, oHost.Find(Of J2.myDateTimePicker)("txtDateTo").Value)
            Dim oSpecs As List(Of Object) = oHost.Find(Of J2.ucBaseCollectionEditor)("ucSpecsCollectionEditor").GetCollectionItems()
            ' The specs keep their order and their subclass, which XmlSerializer reads from the
            ' xsi:type attributes.
            Assert.Equal("5 kg", CType(oSpecs(0), clsSpecValue).Value)
            Assert.Equal("40", CType(oSpecs(1), clsSpecMinMax).Max)
            ' Reading WebData back gives the same tree that was loaded; the WebData text is the
            ' failure message.
            Assert.True(XNode.DeepEquals(PluginHost.Sample, XElement.Parse(oHost.Plugin.WebData)), oHost.Plugin.WebData)
        End Using
    End Sub

    <Fact>
    Public Sub WebData_UnparsableText_ResetsTheFields()
        Using oHost As New PluginHost()
            oHost.Plugin.WebData = PluginHost.Sample.ToString()
            ' Text that is not well-formed XML clears every field instead of keeping the last
            ' load. It shows no message box, which would block this test.
            oHost.Plugin.WebData = "<WebData><Other>"
            Assert.Equal("", oHost.Find(Of TextBox)("txtURL").Text)
            Assert.Equal("", oHost.Find(Of TextBox)("txtSpecialOffer").Text)
            Assert.Equal(1D, oHost.Find(Of NumericUpDown)("spnSPNo").Value)
            Assert.Empty(oHost.Find(Of J2.ucBaseCollectionEditor)("ucSpecsCollectionEditor").GetCollectionItems())
            ' The empty state writes an empty spec list, an empty Other and SPNo 1. The namespace
            ' declarations that XmlSerializer adds are cut out before comparing.
            Assert.Equal("<WebData><Specs><ArrayOfClsSpec /></Specs><Other></Other><SpecialOffer><SPNo>1</SPNo></SpecialOffer></WebData>", XElement.Parse(oHost.Plugin.WebData).ToString(SaveOptions.DisableFormatting).Replace(" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""", ""))
        End Using
    End Sub

End Class
