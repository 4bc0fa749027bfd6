' Stand-in for the vendor framework TELTANORSystem (not the vendor's code): the about box, the form
' printer and the progress window, written from how AP Batch Maintenance uses them.
Imports System.IO

Namespace GUI.GlobalDialogs

    Public Class TELTANORAbout

        ''' <summary>Shows a plain modal about box.</summary>
        Public Shared Sub LaunchAbout()
            Using dlg As New Form With {
                .Text = "About", .FormBorderStyle = FormBorderStyle.FixedDialog,
                .MaximizeBox = False, .MinimizeBox = False, .ShowInTaskbar = False,
                .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(320, 130)}
                Dim info As New Label With {
                    .Location = New Point(12, 12), .Size = New Size(296, 70),
                    .Text = TELTANORNetBase.TELTANORGlobal.ApplicationFriendlyName & vbCrLf &
                            "Version " & Application.ProductVersion & vbCrLf & vbCrLf &
                            "Stand-in about box"}
                Dim ok As New Button With {
                    .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(233, 95)}
                dlg.Controls.Add(info)
                dlg.Controls.Add(ok)
                dlg.AcceptButton = ok
                dlg.CancelButton = ok
                dlg.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace

Namespace TELTANORNetBase

    ''' <summary>Prints a form; the stand-in saves a picture of it as a PNG file instead.</summary>
    Public Class TELTANORFormPrinter

        Private Shared _lastPrintFile As String

        ''' <summary>Full path of the last file PrintForm wrote.</summary>
        Public Shared ReadOnly Property LastPrintFile As String
            Get
                Return _lastPrintFile
            End Get
        End Property

        ''' <summary>
        ''' Saves the form as &lt;Name&gt;-yyyyMMdd-HHmmss.png in the folder named by CYNOTOR_PRINT_DIR,
        ''' or else the current directory. The two flags change nothing.
        ''' </summary>
        Public Shared Sub PrintForm(ByVal form As Form, ByVal a As Boolean, ByVal b As Boolean)
            Dim folder As String = Environment.GetEnvironmentVariable("CYNOTOR_PRINT_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Directory.GetCurrentDirectory()
            Directory.CreateDirectory(folder)
            Dim name As String = If(String.IsNullOrEmpty(form.Name), "Form", form.Name)
            Dim file As String = Path.Combine(folder, name & "-" & Now.ToString("yyyyMMdd-HHmmss") & ".png")
            Using bmp As New Bitmap(form.Width, form.Height)
                If Type.GetType("Mono.Runtime") Is Nothing Then
                    form.DrawToBitmap(bmp, New Rectangle(0, 0, form.Width, form.Height))
                Else
                    ' Mono's DrawToBitmap leaves the picture blank: copy the form from the screen.
                    form.Refresh()
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.CopyFromScreen(form.Location, Point.Empty, form.Size)
                    End Using
                End If
                bmp.Save(file, Imaging.ImageFormat.Png)
            End Using
            _lastPrintFile = file
        End Sub

    End Class

    ''' <summary>A small window with a message and a progress bar, kept on top.</summary>
    Friend Class ProgressWindow
        Inherits Form

        Private Shared _window As ProgressWindow
        Private ReadOnly _message As New Label With {.Location = New Point(12, 12), .Size = New Size(336, 36)}
        Private ReadOnly _bar As New ProgressBar With {
            .Location = New Point(12, 54), .Size = New Size(336, 20), .Minimum = 0, .Maximum = 100}

        Private Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            ShowInTaskbar = False
            TopMost = True
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(360, 86)
            Controls.Add(_message)
            Controls.Add(_bar)
        End Sub

        ''' <summary>Shows the window (one for the program), or updates it if it is open.</summary>
        Friend Shared Sub ShowProgress(ByVal title As String, ByVal msg As String, ByVal percent As Integer)
            If _window Is Nothing OrElse _window.IsDisposed Then _window = New ProgressWindow()
            _window.Text = title
            _window._message.Text = msg
            _window._bar.Value = Math.Max(0, Math.Min(100, percent))
            If Not _window.Visible Then _window.Show()
            _window.Refresh()
        End Sub

        ''' <summary>Closes the window if it is open.</summary>
        Friend Shared Sub CloseProgress()
            If _window Is Nothing Then Return
            If Not _window.IsDisposed Then _window.Close()
            _window = Nothing
        End Sub

    End Class

End Namespace
