' Paints a wait message, held in shared state, centred on the form in bold blue-violet glyphs. Set
' WaitMessage before the form paints, because every instance reads the same shared value.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Public Class frmWait
  ''' <summary>
  ''' Shared across every instance, so one value serves all open wait forms.
  ''' </summary>
  Private Shared _waitMessage As String = Nothing

  Public Shared Property WaitMessage() As String
    Get
      Return _waitMessage
    End Get
    Set(ByVal value As String)
      _waitMessage = value
    End Set
  End Property

  Private Sub frmWait_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    Dim brush As New SolidBrush(Color.BlueViolet)
    Dim stringFormat As New System.Drawing.StringFormat()
    stringFormat.Alignment = StringAlignment.Center
    stringFormat.LineAlignment = StringAlignment.Center
    Dim graphicsPath As New System.Drawing.Drawing2D.GraphicsPath()
    ' The glyphs are added as a path sized 14 in world units, not points, and centred within the
    ' client rectangle by stringFormat.
    graphicsPath.AddString(_waitMessage,
      Me.Font.FontFamily,
      FontStyle.Bold,
      14.0!,
      Me.ClientRectangle,
      stringFormat)
    e.Graphics.FillPath(brush, graphicsPath)
    ' The brush, format and path are created on every paint, so each is released here.
    graphicsPath.Dispose()
    stringFormat.Dispose()
    brush.Dispose()

  End Sub

End Class
