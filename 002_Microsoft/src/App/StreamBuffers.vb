Namespace App
    Friend Class StreamBuffers
        Private Shared ReadOnly lockObject As Object
        Private Shared ReadOnly maxValue As Integer = Integer.MaxValue

        Private Shared ReadOnly minValue As Integer = Integer.MinValue
        Private Shared ReadOnly firstStream As System.IO.MemoryStream = Nothing
        Private Shared ReadOnly secondStream As System.IO.MemoryStream = Nothing
        Private Shared ReadOnly marker As Byte
        ''' <summary>
        ''' Runs once before first use; shared ReadOnly fields can be assigned only here, so these
        ''' assignments replace the Nothing initializers.
        ''' </summary>
        Shared Sub New()
            firstStream = SingletonHolder25.bjt(0)
            secondStream = SingletonHolder25.bjt(0)
            lockObject = SingletonHolder35.bkn()
        End Sub
    End Class

End Namespace
