Imports System.Globalization
Imports System.Runtime.CompilerServices

''' <summary>
''' The functions the MCA portal readers (CompanyPrefill) call by bare name: logging and the text
''' conversions of the values read from a result page.
''' </summary>
Public Module PrefillFunctions
    Public Sub Log(ByVal message As String)
        System.Diagnostics.Trace.WriteLine(message)
    End Sub

    <Extension()>
    Public Function ToCStr(ByVal value As String) As String
        Return If(value, "")
    End Function

    <Extension()>
    Public Function ToInt(ByVal value As String) As Integer
        Dim result As Integer
        Integer.TryParse(ToCStr(value).Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, result)
        Return result
    End Function

    <Extension()>
    Public Function ToDecimal(ByVal value As String) As Decimal
        Dim result As Decimal
        Decimal.TryParse(ToCStr(value).Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, result)
        Return result
    End Function

    ''' <summary>The portal writes dates as dd/MM/yyyy (or dd-MM-yyyy); anything else gives Date's empty value.</summary>
    <Extension()>
    Public Function ToDate(ByVal value As String) As DateTime
        Dim result As DateTime
        DateTime.TryParseExact(ToCStr(value).Trim(), {"dd/MM/yyyy", "dd-MM-yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        Return result
    End Function
End Module

Public Class Msg
    Public Shared Function MsgBoxQuestion(ByVal text As String, ByVal caption As String) As DialogResult
        Return MessageBox.Show(text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Function
End Class

''' <summary>Shows and hides the wait form around a portal request.</summary>
Public Class ExecuteCommand
    Public Shared Sub BringToFont(ByVal waitForm As Form)
        waitForm.Show()
        waitForm.BringToFront()
        Application.DoEvents()
    End Sub

    Public Shared Sub HideWaitForm(ByVal waitForm As Form)
        If waitForm IsNot Nothing AndAlso Not waitForm.IsDisposed Then waitForm.Close()
    End Sub
End Class
