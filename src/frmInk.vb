' Turns Alt+R, Alt+G, Alt+B and Alt+Y into system-wide hotkeys that switch the running slide
' show's pointer to a colored pen, using the presentation reached through the shared CurPP.
' Loading the hidden form registers the keys against its window handle. WndProc receives them as
' WM_HOTKEY messages, and closing the form releases the same four ids. Each color change is also
' recorded by name in ListBox1.
Imports Jaldelin.Variables
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Public Class frmInk
    Declare Function RegisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal ID As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
    Declare Function UnregisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal ID As Integer) As Integer
    Public Const MOD_ALT As Integer = &H1
    Public Const WM_HOTKEY As Integer = &H312
 
    Private Sub frmInk_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Uses the same ids 0 to 3 that frmInk_Load registered, so each of the four hotkeys is
        ' released.
        UnregisterHotKey(Me.Handle, 0)
        UnregisterHotKey(Me.Handle, 1)
        UnregisterHotKey(Me.Handle, 2)
        UnregisterHotKey(Me.Handle, 3)
    End Sub

    Private Sub frmInk_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Visible = False
        ' Asc of an uppercase letter equals that key's virtual-key code, so "R" gives 82.
        RegisterHotKey(Me.Handle, 0, MOD_ALT, Asc("R"))
        RegisterHotKey(Me.Handle, 1, MOD_ALT, Asc("G"))
        RegisterHotKey(Me.Handle, 2, MOD_ALT, Asc("B"))
        RegisterHotKey(Me.Handle, 3, MOD_ALT, Asc("Y"))
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_HOTKEY Then
            Try
                ' WParam carries the id that was given to RegisterHotKey, so 2 means Alt+B was
                ' pressed.
                Select Case m.WParam
                    Case 0
                        CurPP.ActivePresentation.SlideShowWindow.View.PointerColor.RGB = RGB(255, 0, 0)
                        CurPP.ActivePresentation.SlideShowWindow.View.PointerType = PowerPoint.PpSlideShowPointerType.ppSlideShowPointerPen
                        ListBox1.Items.Add("Red")
                    Case 1
                        CurPP.ActivePresentation.SlideShowWindow.View.PointerColor.RGB = RGB(0, 255, 0)
                         CurPP.ActivePresentation.SlideShowWindow.View.PointerType = PowerPoint.PpSlideShowPointerType.ppSlideShowPointerPen
                        ListBox1.Items.Add("Green")
                    Case 2
                        CurPP.ActivePresentation.SlideShowWindow.View.PointerColor.RGB = RGB(0, 0, 255)
                         CurPP.ActivePresentation.SlideShowWindow.View.PointerType = PowerPoint.PpSlideShowPointerType.ppSlideShowPointerPen
                        ListBox1.Items.Add("Blue")
                    Case 3
                        CurPP.ActivePresentation.SlideShowWindow.View.PointerColor.RGB = RGB(255, 255, 0)
                         CurPP.ActivePresentation.SlideShowWindow.View.PointerType = PowerPoint.PpSlideShowPointerType.ppSlideShowPointerPen
                        ListBox1.Items.Add("Yellow")
                End Select
            Catch
                ' No presentation is open or its slide show isn't running: the key changes nothing.
            End Try

        End If
        ' Every message, hotkey or not, still goes to the base form so that normal window handling
        ' continues.
        MyBase.WndProc(m)
    End Sub
End Class
