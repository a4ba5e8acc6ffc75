Namespace Global.App
    Public NotInheritable Class SheetProtectionSetter
        Public Shared Sub SetState(sheet, value)
            ' Every other method in this class delegates here, so protection is always set through
            ' Protection.Enabled.
            sheet.Protection.Enabled = value
        End Sub
        ''' <summary>
        ''' SetEnabled, SetProtected, Protect and Apply all do the same as SetState: True switches
        ''' protection on and False switches it off.
        ''' </summary>
        Public Shared Sub SetEnabled(sheet, value)
            SetState(sheet, value)
        End Sub
        Public Shared Sub SetProtected(sheet, value)
            SetState(sheet, value)
        End Sub
        Public Shared Sub Protect(sheet, value)
            SetState(sheet, value)
        End Sub
        Public Shared Sub Apply(sheet, value)
            SetState(sheet, value)
        End Sub
    End Class
End Namespace
