Namespace Global.App
    Public NotInheritable Class SheetSwitcher
        ''' <summary>
        ''' Makes sheet the active one by calling its Activate.
        ''' </summary>
        Public Shared Sub SwitchSheet(sheet As Object, otherSheet As Object)
            sheet.Activate()
        End Sub
        ''' <summary>
        ''' Copies source into target through the target's own CopyFrom.
        ''' </summary>
        Public Shared Sub CopyFrom(target As Object, source As Object)
            target.CopyFrom(source)
        End Sub
    End Class
End Namespace
