''' <summary>
''' Names Frm_Detailsofsharecapital uses bare that no file of the source declares, written from its
''' callers. The share types and year entries are the texts the form itself compares against;
''' statements, settings and names the source does not give stay empty.
''' </summary>
Public Module ShareCapitalDetailsNames
    ' Frm_Detailsofsharecapital.2.vb
    Public Sub ClearBitmapAll(ByVal parent As Control)
        For Each child As Control In parent.Controls
            child.BackgroundImage = Nothing
            ClearBitmapAll(child)
        Next
    End Sub

    ''' <summary>The main window's year choice; this program keeps the year in AppSettings, so none is picked.</summary>
    Public Class MainYearChoice
        Public ReadOnly cmb_year As New ComboBox
    End Class
    Public ReadOnly MainInterface As New MainYearChoice
    Public takeprevyear As Boolean = False

    ''' <summary>True while the year picked (none, or the form's own year) is the form's year.</summary>
    Public Function CheckCaroursel(ByVal pickedYear As Object, ByVal yearCode As Object, ByVal previousYear As Boolean) As Boolean
        Return Not previousYear AndAlso (pickedYear Is Nothing OrElse CStr(pickedYear) = CStr(yearCode))
    End Function

    ''' <summary>The rounding unit amounts are shown in (AppSettings.DayFilter, a power of ten).</summary>
    Public Function GetThousandSeprator(ByVal yearCode As Object) As String
        Return CStr(App.AppSettings.DayFilter)
    End Function

    Public Function EncodeString(ByVal value As Object) As String
        Return CStr(value)
    End Function

    Public Function ShowDailog(ByVal dialog As Form) As DialogResult
        Return dialog.ShowDialog()
    End Function

    Public BSMember_Mems As String = ""

    Public Sub CatchException(ByVal ex As Exception, ByVal owner As Form)
        MessageBox.Show(ex.Message, owner.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub SetComboEqualHeight()
    End Sub

    ''' <summary>The share types: LoadShareDetails picks index 1 for "Preference", 0 for any other.</summary>
    Public Sub FillUserCombo(ByVal combo As ComboBox)
        combo.Items.Clear()
        combo.Items.AddRange(New Object() {"Equity", "Preference"})
    End Sub

    ''' <summary>The years: UpdateMemberId reads "Current Year" as Original, any other as Current.</summary>
    Public Sub FillDocumentCombo(ByVal combo As ComboBox)
        combo.Items.Clear()
        combo.Items.AddRange(New Object() {"Current Year", "Previous Year"})
    End Sub

    Public emptyimageBase64 As String = ""

    ''' <summary>Shows a field's state image; the empty image shows none.</summary>
    Public Sub ViewState(ByVal field As Control, ByVal imageBase64 As String)
        field.BackgroundImage = If(imageBase64 = "", Nothing, Image.FromStream(New IO.MemoryStream(Convert.FromBase64String(imageBase64))))
    End Sub

    Public Function GetConnectionString(ByVal connection As String) As String
        Return connection
    End Function

    Public Function GetConStringByttype(ByVal shareType As Object) As String
        Return ""
    End Function

    Public Function GetCurrentDate(ByVal yearCode As Object) As Integer
        Return CInt(Val(yearCode))
    End Function

    Public Function GetPreviuosDate(ByVal yearCode As Object) As Integer
        Return CInt(Val(yearCode)) - 1
    End Function

    Public Class CM
        Public Shared Function BSMember_ContextType_Mems_Delete(ByVal status As String, ByVal connection As String, ByVal shareType As Object, ByVal yearCode As Object, ByVal currentYear As Object) As String
            Return ""
        End Function
    End Class

    ' Frm_Detailsofsharecapital.4.vb
    Public Class XY_DB
        ''' <summary>A setting of the entity; Nothing when it is not set.</summary>
        Public Shared Function Get_Config_Field(ByVal entity As String, ByVal field As String) As String
            Return Nothing
        End Function
    End Class

    Public Ent_id As String = ""
    Public DBConnection As String = ""
    Public UserCode As String = ""
    Public User_Type As Integer = 0
    Public ReqPeriodID As String = ""
    Public ClassOfShares As String = ""
    Public ClassOfSharesWithPercentage As String = ""

    Public Class Us
        Public Shared UsernameUrl As String = ""
    End Class

    Public Class CmnFunction
        Public Shared Function GetConnectionString(ByVal dsn As String, ByVal user As String) As String
            Return dsn
        End Function

        Public Shared Function CheckNullString(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return CStr(value)
        End Function

        Public Shared Sub ClearList(ByVal list As ListView)
            list.Items.Clear()
        End Sub
    End Class

    Public Function CheckNullNum(ByVal value As String) As Double
        Return Val(value)
    End Function

    Public Sub Msg_error()
        MessageBox.Show(Err.Description, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Module

Partial Public Class Frm_Detailsofsharecapital
    ' A member, so that clsZip's LogError.Log (Web.Ziper.Zip) keeps its meaning.
    Private Sub LogError(ByVal ex As Exception)
        Web.Ziper.Zip.LogError.Log.WriteToErrorLogNew(ex)
    End Sub
End Class
