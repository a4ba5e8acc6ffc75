' Keeps a table, a data set and a Boolean that is True only when ManifestKeyHolder.GetInt returns
' non-zero.
Imports BSXBRL
Namespace Global.App
Module BrowserState
    Private sourceTable As DataTable, reportData As DataSet, isLoaded As Boolean = ManifestKeyHolder.GetInt(676472) <> 0
End Module
End Namespace
