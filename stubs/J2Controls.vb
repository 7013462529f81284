' Stand-in for the controls of the host's J2 assembly, which is not to be had here: the WinForms
' controls they are named after, with the text patterns and the date box the plug-in uses.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace J2

    Public Class myButton
        Inherits Button
    End Class

    Public Class myLabel
        Inherits Label
    End Class

    Public Class myTabControl
        Inherits TabControl
    End Class

    Public Class myTabPage
        Inherits TabPage
    End Class

    Public Class myNumericUpDown
        Inherits NumericUpDown
    End Class

    ''' <summary>The patterns a myTextBox checks its text against.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class clsTextType
        Public Property Type As String = ""
        ''' <summary>Each edit must leave the text matching, else the edit is not taken.</summary>
        Public Property RegExOnLine As String = ""
        ''' <summary>The whole text must match when the user leaves the box, else it is flagged.</summary>
        Public Property RegExOffLine As String = ""
    End Class

    Public Class myTextBox
        Inherits TextBox

        Private _LastText As String = ""
        Private _Reverting As Boolean = False

        ''' <summary>The hint shown while the box is empty.</summary>
        Public Property CueString As String = ""

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property TextType As New clsTextType

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If _Reverting Then Return
            If TextType.RegExOnLine <> "" AndAlso Not Regex.IsMatch(Text, TextType.RegExOnLine) Then
                Dim iCaret As Integer = Math.Max(0, SelectionStart - (Text.Length - _LastText.Length))
                _Reverting = True
                Text = _LastText
                SelectionStart = Math.Min(iCaret, Text.Length)
                _Reverting = False
                Return
            End If
            _LastText = Text
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            Dim bValid As Boolean = TextType.RegExOffLine = "" OrElse Regex.IsMatch(Text, TextType.RegExOffLine)
            BackColor = If(bValid, SystemColors.Window, Color.MistyRose)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            Const WM_PAINT As Integer = &HF
            If m.Msg = WM_PAINT AndAlso Text = "" AndAlso CueString <> "" AndAlso Not Focused Then
                Using g As Graphics = CreateGraphics()
                    TextRenderer.DrawText(g, CueString, Font, New Point(1, 1), SystemColors.GrayText)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>A myTextBox for a date typed day first, d/m/yyyy.</summary>
    Public Class myDateTimePicker
        Inherits myTextBox

        Public Property DefaultTS As TimeSpan = TimeSpan.Zero

        ''' <summary>The typed date plus DefaultTS; Nothing while the text is not a whole date.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Value As Date
            Get
                Dim dValue As Date
                If Date.TryParseExact(Regex.Replace(Text, "[-.\\]", "/"), {"d/M/yyyy", "d/M/yy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dValue) Then
                    Return dValue.Add(DefaultTS)
                End If
                Return Nothing
            End Get
            Set(value As Date)
                Text = value.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
            End Set
        End Property
    End Class

End Namespace
