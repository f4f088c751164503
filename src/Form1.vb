''' <summary>
''' Places the file dialog at a saved position and size, follows where the user moves it, and saves
''' its last bounds to the settings. A button click starts a timer and then shows the dialog. Each
''' tick finds the dialog window by its class and title, positions it on the first tick and logs its
''' rectangle on later ticks. The click handler and tick handler share the tick counter and the last
''' rectangle.
''' </summary>
Public Class Form1

    Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    Private Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECTANGLE) As Integer
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    Private Structure RECTANGLE
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Private Const HWND_TOP As Integer = 0
    Private Const SWP_SHOWWINDOW As Long = &H40
    Private Const SWP_NOACTIVATE As Long = &H10

    Private hwnd As Integer
    ''' <summary>
    ''' Counts ticks since the last click; at 0, the next tick positions the dialog instead of
    ''' logging it.
    ''' </summary>
    Private n As Integer
    Private rect As RECTANGLE

    Private Sub btn_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_open.Click
        lst_log.Items.Clear()
        n = 0
        ' The timer starts before ShowDialog, which blocks here until the dialog closes while
        ' ticks keep arriving.
        Timer1.Enabled = True
        dlg_open.Title = "Open File"
        dlg_open.ShowDialog()
        Timer1.Enabled = False
        ' rect holds the last logged tick; a dialog closed before the second tick logged none, so
        ' the saved place stays.
        If n > 1 Then
            My.Settings.TopLeft = New Point(rect.Left, rect.Top)
            ' Width and height come from the edges, so Left 100 and Right 600 give a width of 500.
            My.Settings.size = New Size((rect.Right - rect.Left), (rect.Bottom - rect.Top))
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The window is found only while its title matches the one set in the click handler.
        hwnd = FindWindow("#32770", dlg_open.Title)
        If n = 0 Then
            SetWindowPos(hwnd, HWND_TOP, My.Settings.TopLeft.X, My.Settings.TopLeft.Y, My.Settings.size.Width, My.Settings.size.Height, SWP_SHOWWINDOW Or SWP_NOACTIVATE)
        Else
            GetWindowRect(hwnd, rect)
            lst_log.Items.Add(DateTime.Now.ToLongTimeString & vbTab & "Handle: " & hwnd.ToString & vbTab & "TopLeft: " & rect.Top & "/" & rect.Left & vbTab & "BottomRight: " & rect.Bottom & "/" & rect.Right)
        End If
        lst_log.TopIndex = lst_log.Items.Count - 1
        n += 1
    End Sub
End Class
