' Stands in for PowerPoint's object model (Microsoft.Office.Interop.PowerPoint), which only wraps a
' running PowerPoint: just the members that the add-in and the example call.

Public Class Application
    Public Property ActivePresentation As Presentation
End Class

Public Class Presentation
    ' Nothing while no slide show of this presentation runs.
    Public Property SlideShowWindow As SlideShowWindow
End Class

Public Class SlideShowWindow
    Public ReadOnly Property View As New SlideShowView
End Class

Public Class SlideShowView
    Public ReadOnly Property PointerColor As New ColorFormat
    Public Property PointerType As PpSlideShowPointerType
End Class

Public Class ColorFormat
    Public Property RGB As Integer
End Class

Public Enum PpSlideShowPointerType
    ppSlideShowPointerPen = 2
End Enum
