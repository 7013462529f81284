' Stand-in for the host's J2BasePI assembly (plug-in interfaces), which is not to be had here.
' Only the members that the plug-in and its host call.
Namespace J2BasePI

    Public Interface iJ2BasePI
        Sub PluginInitialized()
        ReadOnly Property SortOrder As Byte
        ReadOnly Property AboutAuthor As String
        ReadOnly Property AboutCopyright As String
        ReadOnly Property AboutDescription As String
        ReadOnly Property AboutFullName As String
        ReadOnly Property AboutDate As Date
        ReadOnly Property AboutVersion As Version
        ReadOnly Property DLLFile As String
        ReadOnly Property ContextMenuStrip As ContextMenuStrip
        ReadOnly Property ToolTipText As String
        ReadOnly Property UID As Guid
        ReadOnly Property Logo As Image
        ReadOnly Property Name As String
    End Interface

    Public Interface iJ2BaseSettingsPI
        Event PropertyGridSettings(ByVal s As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Event SettingsAction(ByVal Plugin As iJ2BasePI, ByRef e As PluginSettingsEventArgs)
        Property enuSettingsType As App_Library.enumPluginSettingsType
        Property GetSuffixName As String
        Sub EditSettings()
    End Interface

    Public Interface iUserControl
    End Interface

    Public Class PluginSettingsEventArgs
        Inherits EventArgs

        Public Enum enumSettingAction
            OpenSettings
            SaveSettings
        End Enum

        Public Property SettingAction As enumSettingAction
        Public Property Plugin As iJ2BasePI
        Public Property SettingName As String
        Public Property SettingValue As String
    End Class

    Namespace App_Library
        Public Enum enumPluginSettingsType
            PropertyGrid
        End Enum
    End Namespace

End Namespace
