Namespace Global.AddinCommon

    Public NotInheritable Class WordConstant

        ''' <summary>The interface languages the add-in knows, by their Windows language id.</summary>
        Public Enum LanguageUI
            zh_TW = 1028
            en_US = 1033
            zh_CN = 2052
        End Enum

    End Class

End Namespace
