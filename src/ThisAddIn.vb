Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' The class that PowerPoint calls: Startup when it loads the add-in, Shutdown when it closes.
''' </summary>
Public Class ThisAddIn
    Private Ink As frmInk

    Public Sub ThisAddIn_Startup(Application As PowerPoint.Application)
        CurPP = Application
        Ink = New frmInk
        ' Load registers the hotkeys on the form's handle.
        Ink.Show()
    End Sub

    Public Sub ThisAddIn_Shutdown()
        ' FormClosing releases the hotkeys.
        Ink.Close()
    End Sub
End Class
