Namespace Global.BHMSystemConstDefine
    ''' <summary>The IDs of the hotel options (DMUC_CHTuyChon).</summary>
    Public Enum SystemOptions
        ''' <summary>An option not yet saved: saving it inserts it.</summary>
        TuyChonVoId = 0
    End Enum
End Namespace
