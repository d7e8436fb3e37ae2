''' <summary>
''' Holds designer type names as assembly-qualified strings. The Version and PublicKeyToken parts
''' must match the installed designer assembly, or the type cannot be resolved at design time.
''' </summary>
Module DesignTimeConstants

    'We use cannot refer to the type RibbonTypeCodeDomSerializer directly in our assembly
    'and refer to it via the strong name as a string.
    Public Const RibbonTypeSerializer As String = "Microsoft.VisualStudio.Tools.Office.Ribbon.Serialization.RibbonTypeCodeDomSerializer, Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"

    'We use cannot refer to the type RibbonTypeCodeDomSerializer directly in our assembly
    'and refer to it via the strong name as a string.
    Public Const RibbonBaseTypeSerializer As String = "System.ComponentModel.Design.Serialization.TypeCodeDomSerializer, System.Design"

    'We use cannot refer to the type RibbonDesigner directly in our assembly
    'and refer to it via the strong name as a string.
    Public Const RibbonDesigner As String = "Microsoft.VisualStudio.Tools.Office.Ribbon.Design.RibbonDesigner, Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"

End Module
