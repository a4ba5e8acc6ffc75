''' <summary>Frm_Splash.4.vb: a settings file written line by line.</summary>
Public NotInheritable Class cy
    Public Shared Function createtextfile(ByVal path As String) As IO.StreamWriter
        Return New IO.StreamWriter(path, False)
    End Function
    Public Shared Sub writelinetofile(ByVal sw As IO.StreamWriter, ByVal text As String)
        sw.WriteLine(text)
    End Sub
End Class
