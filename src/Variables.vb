Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Module Variables
    ' The PowerPoint that the add-in works on, set when PowerPoint starts it.
    Public CurPP As PowerPoint.Application
End Module
