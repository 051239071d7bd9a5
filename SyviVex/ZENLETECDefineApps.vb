Namespace Global.SOLVIZADefine05
    ''' <summary>The program's settings kept in the registry, under the program's own key.</summary>
    Public Class ZENLETECDefineApps
        ''' <summary>The forms' UI culture name (value "Language"), or "" when none is set.</summary>
        Public Shared Function ReadRegistryKeyLangauge() As String
            Return If(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\" & Application.ProductName, "Language", ""), "")
        End Function
    End Class
End Namespace
