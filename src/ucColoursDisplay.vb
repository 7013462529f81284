Imports System.Text.RegularExpressions

''' <summary>
''' Shows one swatch per colour of HTMLColours ("#RRGGBB,#RRGGBB"); parts that are not yet a whole
''' colour are skipped.
''' </summary>
Public Class ucColoursDisplay
    Inherits UserControl

    Private _HTMLColours As String = ""

    Public Property HTMLColours As String
        Get
            Return _HTMLColours
        End Get
        Set(value As String)
            _HTMLColours = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim x As Integer = 0
        ' Swatches are square and one pixel short of the height, so the border from DrawRectangle,
        ' which reaches one pixel past the given size, stays inside. With a height of 20, each
        ' swatch is 19 wide and the next starts 22 further on.
        Dim iSize As Integer = ClientSize.Height - 1
        For Each sColour As String In (_HTMLColours & "").Split(","c).Select(Function(s) s.Trim())
            ' Only whole #RRGGBB parts draw; a part such as #00F takes no slot.
            If Regex.IsMatch(sColour, "^#[0-9a-fA-F]{6}$") Then
                Using oBrush As New SolidBrush(ColorTranslator.FromHtml(sColour))
                    e.Graphics.FillRectangle(oBrush, x, 0, iSize, iSize)
                End Using
                e.Graphics.DrawRectangle(Pens.Black, x, 0, iSize, iSize)
                x += iSize + 3
            End If
        Next
    End Sub
End Class
