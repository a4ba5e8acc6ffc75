' Creates one RemoteServer when the module initializes and keeps it private to this module.
Imports BSXBRL
Namespace Global.App
Module ServerHolder
    Private server As New RemoteClass.RemoteServer
End Module
End Namespace
