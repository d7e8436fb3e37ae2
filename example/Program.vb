Imports System.Windows.Forms
Imports Jaldelin
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' Does PowerPoint's and Windows' part for the add-in: a slide show runs, each line of standard input
''' is a key pressed (such as Alt+R), and "close" closes PowerPoint.
''' </summary>
Module Program
    Declare Function HotKeyOwner Lib "user32" (ByVal modifiers As Integer, ByVal vk As Integer, ByRef hwnd As IntPtr) As Integer

    Sub Main()
        Dim App As New PowerPoint.Application With {.ActivePresentation = New PowerPoint.Presentation With {.SlideShowWindow = New PowerPoint.SlideShowWindow}}
        Dim AddIn As New ThisAddIn
        AddIn.ThisAddIn_Startup(App)
        Dim Closed As Boolean = False
        Dim Key As String = Console.ReadLine()
        Do While Key IsNot Nothing
            Key = Key.Trim()
            If Key.ToLower() = "close" Then
                AddIn.ThisAddIn_Shutdown()
                Closed = True
                Console.WriteLine("PowerPoint closed")
            Else
                Dim Hwnd As IntPtr
                Dim ID As Integer = -1
                If Key.Length = 5 AndAlso Key.ToLower().StartsWith("alt+") Then ID = HotKeyOwner(frmInk.MOD_ALT, Asc(Key.ToUpper()(4)), Hwnd)
                If ID < 0 Then
                    Console.WriteLine(Key & ": no hotkey")
                Else
                    ' Windows hands the hotkey to the window that registered it.
                    Control.FromHandle(Hwnd).WindowTarget.OnMessage(Message.Create(Hwnd, frmInk.WM_HOTKEY, New IntPtr(ID), IntPtr.Zero))
                    Dim View As PowerPoint.SlideShowView = App.ActivePresentation.SlideShowWindow.View
                    Console.WriteLine(Key & ": pointer " & View.PointerType.ToString() & ", colour " & View.PointerColor.RGB)
                End If
            End If
            Key = Console.ReadLine()
        Loop
        If Not Closed Then AddIn.ThisAddIn_Shutdown()
    End Sub
End Module
