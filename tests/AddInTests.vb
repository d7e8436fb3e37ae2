Imports System.Windows.Forms
Imports Xunit
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' The add-in's jobs, run through ThisAddIn the way PowerPoint and Windows join it (as the example does).
''' </summary>
Public Class AddInTests
    ''' <summary>
    ''' The tests read its result as the ID registered for the key combination, or -1 when none is,
    ''' and take the owning window from hwnd.
    ''' </summary>
    Declare Function HotKeyOwner Lib "user32" (ByVal modifiers As Integer, ByVal vk As Integer, ByRef hwnd As IntPtr) As Integer

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with its own application
    ''' whose presentation is in a slide show.
    ''' </summary>
    Private ReadOnly App As New PowerPoint.Application With {.ActivePresentation = New PowerPoint.Presentation With {.SlideShowWindow = New PowerPoint.SlideShowWindow}}
    Private ReadOnly AddIn As New ThisAddIn
    ''' <summary>
    ''' Ordered by hotkey ID: Keys(ID) is the letter that ID should be bound to.
    ''' </summary>
    Private ReadOnly Keys As String() = {"R", "G", "B", "Y"}

    Private Function Owner(Key As String, ByRef Hwnd As IntPtr) As Integer
        ' Asc of an uppercase letter equals its virtual-key code (for example, Asc("Y") = 89), so
        ' keys must be given in uppercase.
        Return HotKeyOwner(frmInk.MOD_ALT, Asc(Key), Hwnd)
    End Function

    ' Hands WM_HOTKEY with this ID to the window that holds Alt+Y, as Windows does; returns that window.
    Private Function PressWithID(ID As Integer) As frmInk
        Dim Hwnd As IntPtr
        Owner("Y", Hwnd)
        Dim Ink As frmInk = CType(Control.FromHandle(Hwnd), frmInk)
        ' OnMessage runs the form's message handling at once, so the caller can check the results
        ' right after.
        Ink.WindowTarget.OnMessage(Message.Create(Hwnd, frmInk.WM_HOTKEY, New IntPtr(ID), IntPtr.Zero))
        Return Ink
    End Function

    <Fact>
    Public Sub Load_RegistersAltRGBYOnTheFormWithIDs0To3()
        AddIn.ThisAddIn_Startup(App)
        Try
            For ID As Integer = 0 To 3
                Dim Hwnd As IntPtr
                Assert.Equal(ID, Owner(Keys(ID), Hwnd))
                Assert.IsType(Of frmInk)(Control.FromHandle(Hwnd))
            Next
        Finally
            ' This sits in Finally so the hotkeys are released even when an assertion fails.
            AddIn.ThisAddIn_Shutdown()
        End Try
    End Sub

    <Fact>
    Public Sub AltY_TurnsThePointerIntoAYellowPen()
        AddIn.ThisAddIn_Startup(App)
        Try
            Dim Ink As frmInk = PressWithID(Owner("Y", Nothing))
            Dim View As PowerPoint.SlideShowView = App.ActivePresentation.SlideShowWindow.View
            Assert.Equal(PowerPoint.PpSlideShowPointerType.ppSlideShowPointerPen, View.PointerType)
            ' PowerPoint packs RGB as red + green*256 + blue*65536, and 255 + 255*256 = 65535 is
            ' yellow.
            Assert.Equal(65535, View.PointerColor.RGB)
            Assert.Equal({"Yellow"}, CType(Ink.Controls("ListBox1"), ListBox).Items.Cast(Of String)())
            ' Once the slide show has ended, the key is ignored.
            App.ActivePresentation.SlideShowWindow = Nothing
            PressWithID(Owner("Y", Nothing))
            Assert.Equal({"Yellow"}, CType(Ink.Controls("ListBox1"), ListBox).Items.Cast(Of String)())
        Finally
            AddIn.ThisAddIn_Shutdown()
        End Try
    End Sub

    <Fact>
    Public Sub HotkeyWithAnotherID_ChangesNothing()
        AddIn.ThisAddIn_Startup(App)
        Try
            ' 4 lies outside the IDs 0 to 3 that Load registers.
            Dim Ink As frmInk = PressWithID(4)
            Dim View As PowerPoint.SlideShowView = App.ActivePresentation.SlideShowWindow.View
            Assert.NotEqual(PowerPoint.PpSlideShowPointerType.ppSlideShowPointerPen, View.PointerType)
            ' 0 is ColorFormat's default, so no colour was set.
            Assert.Equal(0, View.PointerColor.RGB)
            Assert.Empty(CType(Ink.Controls("ListBox1"), ListBox).Items)
        Finally
            AddIn.ThisAddIn_Shutdown()
        End Try
    End Sub

    <Fact>
    Public Sub Unload_ReleasesTheFourHotkeys()
        AddIn.ThisAddIn_Startup(App)
        AddIn.ThisAddIn_Shutdown()
        For Each Key As String In Keys
            ' -1 means no window holds the combination any more.
            Assert.Equal(-1, Owner(Key, Nothing))
        Next
    End Sub
End Class
