''' <summary>An index list (such as the currencies); its members come with the jobs that use them.</summary>
Public Class BLColIndex
    Inherits BNHBaseDataClass
End Class
