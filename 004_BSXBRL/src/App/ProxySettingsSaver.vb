Namespace Global.App
    Public NotInheritable Class ProxySettingsSaver
        ''' <summary>
        ''' All four values are passed unchanged to the object's Save, in this order. Save is looked
        ''' up at run time.
        ''' </summary>
        Public Shared Sub SaveProxy(proxy As Object, host As Object, port As Object, userName As Object, password As Object)
            proxy.Save(host, port, userName, password)
        End Sub
    End Class
End Namespace
