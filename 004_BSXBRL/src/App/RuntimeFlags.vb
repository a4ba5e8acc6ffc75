' Exposes one public Boolean flag, read once from a manifest key.
Imports BSXBRL
Namespace Global.App
Module RuntimeFlags
    ''' <summary>
    ''' CBool turns any nonzero value into True and zero into False.
    ''' </summary>
    Public IsEnabled As Boolean = CBool(ManifestKeyHolder.GetInt(120336))
End Module
End Namespace
