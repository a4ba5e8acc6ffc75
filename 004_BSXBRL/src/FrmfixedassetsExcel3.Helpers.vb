' The names this form uses by bare name and that the source does not hold, written from this form's calls.
' The table names and row filters are not part of the source: they start empty and stay settable.
Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    Friend ConstFinal As String = "", ConstYear As String = ""

    Friend NotInheritable Class Global_Constants
        Public Shared Col118_Analysis3 As String = "", Col119_Analysis3 As String = "", Col120_Analysis3 As String = ""
        Public Shared Col121_Analysis3 As String = "", Col122_Analysis3 As String = "", Col123_Analysis3 As String = ""
    End Class

    ''' <summary>The display text for a fixed label; the labels are shown as written.</summary>
    Friend NotInheritable Class FunctionTxt
        Public Shared Function ReplaceText(ByVal text As String) As String
            Return text
        End Function
    End Class

    Friend NotInheritable Class CoreComponent
        ''' <summary>A column number as its letters: 1 gives "A", 27 gives "AA".</summary>
        Public Shared Function ColId(ByVal col As Integer) As String
            Dim s As String = ""
            Do While col > 0
                s = Chr(65 + (col - 1) Mod 26) & s
                col = (col - 1) \ 26
            Loop
            Return s
        End Function
    End Class

    ''' <summary>The part of text from start (from 0) of the given length.</summary>
    Private Function FctValue(ByVal text As String, ByVal start As Integer, ByVal length As Integer) As String
        Return text.Substring(start, length)
    End Function

    Private Sub ShowExcel(ByVal sheet As AxOWC11.AxSpreadsheet)
        sheet.Visible = True
        sheet.BringToFront()
        sheet.Refresh()
    End Sub
End Class
