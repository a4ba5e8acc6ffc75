Namespace WebControlCS.WordControl
    ''' <summary>
    ''' Hosts a Word document for a form: LoadDocument opens the file in Word (through its ProgId)
    ''' and keeps it in document; WebOnResize fits Word's window to the control; ControlClose
    ''' closes the document and Word.
    ''' </summary>
    Public Class WinWordControlDesign
        Inherits UserControl

        Private m_Word As Object
        Public Property document As Object

        Public Sub LoadDocument(ByVal path As String, Optional ByVal viewType As Object = Nothing)
            If m_Word Is Nothing Then m_Word = CreateObject("Word.Application")
            If document IsNot Nothing Then document.Close(False)
            document = m_Word.Documents.Open(path)
            If viewType IsNot Nothing Then m_Word.ActiveWindow.View.Type = viewType
            m_Word.Visible = True
            WebOnResize()
        End Sub

        Public Sub WebOnResize()
            If m_Word Is Nothing Then Return
            Dim at As Point = Me.PointToScreen(Point.Empty)
            m_Word.Left = at.X : m_Word.Top = at.Y
            m_Word.Width = Me.Width : m_Word.Height = Me.Height
        End Sub

        Public Sub ControlClose()
            If document IsNot Nothing Then document.Close(False)
            document = Nothing
            If m_Word IsNot Nothing Then m_Word.Quit()
            m_Word = Nothing
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            WebOnResize()
        End Sub
    End Class

    Public Module StringModule
        Public Function StringAppend(ByVal text As String, ByVal more As String) As String
            Return text & more
        End Function

        ''' <summary>True when the text holds something other than the given empty value.</summary>
        Public Function StringValidate(ByVal text As String, ByVal emptyValue As String) As Boolean
            Return text IsNot Nothing AndAlso text.Trim() <> emptyValue
        End Function
    End Module

    Public Module KernelModule
        ''' <summary>Lets go of an automation object (closing a hosted Word control first).</summary>
        Public Sub ReleaseComObject(ByVal obj As Object)
            If TypeOf obj Is WinWordControlDesign Then CType(obj, WinWordControlDesign).ControlClose()
            If obj IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(obj) Then Runtime.InteropServices.Marshal.ReleaseComObject(obj)
        End Sub
    End Module
End Namespace
