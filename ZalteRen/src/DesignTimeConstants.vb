''' <summary>
''' Holds three assembly-qualified type-name strings: the serializer for the Office ribbon designer,
''' the base TypeCodeDomSerializer it builds on, and the ribbon designer type, kept as constants for
''' use where a type name string is needed.
''' </summary>
Module DesignTimeConstants
    Public Const RibbonTypeSerializer As String = _
         "Microsoft.VisualStudio.Tools.Office.Ribbon.Serialization.RibbonTypeCodeDomSerializer, Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"

    Public Const RibbonBaseTypeSerializer As String = _
       "System.ComponentModel.Design.Serialization.TypeCodeDomSerializer, System.Design"

    Public Const RibbonDesigner As String = _
         "Microsoft.VisualStudio.Tools.Office.Ribbon.Design.RibbonDesigner, Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
End Module
