Imports melvavan
Namespace Global.RibbonDesign
Module RibbonDesignerConstants

    Public Const RibbonTypeSerializer As String = "Microsoft.VisualStudio.Tools.Office.Ribbon.Serialization.RibbonTypeCodeDomSerializer, " & "Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, Culture=neutral, PublicKeyToken=b" & "03f5f7f11d50a3a"

    Public Const TypeCodeDomSerializer As String = "System.ComponentModel.Design.Serialization.TypeCodeDomSerializer, System.Design"

    Public Const RibbonDesigner As String = "Microsoft.VisualStudio.Tools.Office.Ribbon.Design.RibbonDesigner, " & "Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, Culture=neutr" & "al, PublicKeyToken=b03f5f7f11d50a3a"

End Module

End Namespace
