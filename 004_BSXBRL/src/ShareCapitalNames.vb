Imports System.Data.OleDb

''' <summary>
''' Names the share-capital, reconciliation and tuple forms use bare that no file of the source
''' declares, written from their callers. Where the sibling form does the same step through an
''' App helper (frm_Reconcillation beside frm_Reconcillation_2015), the name does it the same way;
''' values the source does not give stay empty.
''' </summary>
Public Module ShareCapitalNames
    ' frm_Reconcillation_2015.2.vb
    Public Function WarningBoxOKOnly(ByVal text As String) As DialogResult
        Return MessageBox.Show(text, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Function

    Public Function GotoControl(ByVal target As Control) As Boolean
        Return target.Focus()
    End Function

    ''' <summary>The tag name of a share type; Nothing when no type is chosen.</summary>
    Public Function GetTagName(ByVal shareType As String) As String
        Return If(String.IsNullOrEmpty(shareType), Nothing, shareType)
    End Function

    ''' <summary>The folder InitialiseConn maps to the server's own folder.</summary>
    Public Function getProviderName() As String
        Return Application.StartupPath
    End Function

    Public Function NumberDBType(ByVal value As String) As Double
        Return Val(value)
    End Function

    Public Function CreateOleData(ByVal cmd As OleDbCommand) As Byte()
        Return App.SessionState.GetParameterArray(cmd)
    End Function

    ''' <summary>At load: the boxes of the group take numbers only, as frm_Reconcillation's load does.</summary>
    Public Sub LockUnLockGroupBox(ByVal box As GroupBox, ByVal numericOnly As Boolean)
        App.EnabledStateSetter.SetEnabled(box, numericOnly)
    End Sub

    Public Sub FillRadCombo(ByVal combo As ComboBox, ByVal firstEntry As String)
        App.ComboTextAssigner.SetText(combo, firstEntry)
    End Sub

    ' frm_Reconcillation_2015.4.vb
    Public Function CmpD(ByVal box As TextBox) As Double
        Return Val(Replace(box.Text, ",", ""))
    End Function

    Public Year_value As String = ""
    Public gCoRegnNo As String = ""
    Public gCon As String = ""
    Public ms As String = ""

    ' CreateDatabase.vb (IsNull also frm_TagTrial.10.vb)
    Public _strPwd As String = ""

    ''' <summary>A field's text; "" for a missing value.</summary>
    Public Function IsNull(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function
End Module

''' <summary>Number text and table helpers of frm_Reconcillation_2015.</summary>
Public Module Common
    Public Function NumberFormat(ByVal value As Object) As String
        Return Strings.Format(Val(Replace(CStr(value), ",", "")), "#,##0.##")
    End Function

    ''' <summary>A stored amount as number text; a missing value reads 0.</summary>
    Public Function ToNumeric(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return "0"
        Return Replace(CStr(value), ",", "")
    End Function

    Public Function GetAdvFltr(ByVal filter As String) As String
        Return filter
    End Function

    Public Function R_Date(ByVal value As Object) As String
        Return CStr(value)
    End Function

    ''' <summary>The connection string kept in a company's detail value.</summary>
    Public Function R_System(ByVal value As String) As String
        Return value
    End Function

    ''' <summary>Fills a combo with the text and value fields of the table's rows that match the filter.</summary>
    Public Sub FillCombo(ByVal combo As ComboBox, ByVal connection As String, ByVal table As String, ByVal valueField As String, ByVal textField As String, ByVal filter As String)
        Dim ds As New DataSet, msg As String = ""
        Call New RemoteClass.RemoteServer().GetDataSet(connection, "SELECT " & valueField & ", " & textField & " FROM " & table & " WHERE " & filter, msg, ds, table)
        combo.DataSource = Nothing
        If ds.Tables.Count = 0 Then Return
        combo.DisplayMember = textField
        combo.ValueMember = valueField
        combo.DataSource = ds.Tables(0)
    End Sub
End Module

Public Class GF
    Public Shared Function F_UC(ByVal value As Object) As String
        Return UCase(CStr(value))
    End Function

    Public Shared Function Encrypt(ByVal text As String) As String
        Return text
    End Function
End Class
