' Shows the properties of one element row in a small read-only window. SendOption stores a row id
' and a source kind, and then Bind picks the DataTable for that kind, filters it by id and copies
' the first match into the labels and the description box. The two later branches also look up a
' th_MDL row to take the weight from it, and fall back to the element row when there is none. Any
' exception in Bind blanks every field. Closing the window disposes the form.
Imports App

Public Class Frm_Property
    ''' <summary>
    ''' id starts at 1 until SendOption sets it, and frmType starts as Nothing, so a Bind before
    ''' SendOption matches none of the branches.
    ''' </summary>
    Dim id As Integer = 1
    Dim frmType As String

    ''' <summary>
    ''' Each call replaces the stored id and kind and rebinds, overwriting whatever the previous
    ''' call displayed.
    ''' </summary>
    Public Sub SendOption(ByVal id As Integer, ByVal frmType As String)
        Me.id = id
        Me.frmType = frmType
        Bind()

    End Sub

    Private Sub Bind()

        ' Only the first two branches leave view for the shared column mapping after End If. The
        ' last two fill the controls themselves and exit.
        Dim view As DataRowView
        Try


            ' Each branch reads a dataset held by another form or by AppSettings, so that dataset
            ' must already be filled when this runs.
            If (frmType = mdl_crypt.Decrypt("wOKM′WLeD")) Then


                ' Only the first row matching id is used. If no row matches, indexing (0) throws,
                ' the Catch handles it, and the labels are cleared.
                view = mdl.GetView(FormRegistry.NewTagging1Form.ds.Tables(mdl_crypt.Decrypt("瓃਎‰ⱊ")), mdl.BuildFilterString("ⴅㄖひㅗ㙑", Str(id)))(0)

            ElseIf ((frmType = mdl_crypt.Decrypt("瓘਎″ⱇ"))) Then

                ' Str puts a leading space before non-negative numbers, so id 5 reaches
                ' BuildFilterString as " 5".
                view = mdl.GetView(FormRegistry.TagNotesForm.ds.Tables(mdl_crypt.Decrypt("瓇਍‴ⱇ")), mdl.BuildFilterString("ⴅㄖひㅗ㙑", Str(id)))(0)


            ElseIf ((frmType = mdl_crypt.Decrypt("瓗਍‷ⱂ"))) Then

                view = mdl.GetView(AppSettings.ExportData.Tables(mdl_crypt.Decrypt("瓃਎‰ⱊ")), mdl.BuildFilterString("ⴅㄖひㅗ㙑", Str(id)))(0)

                ' rows holds the th_MDL rows matching two values taken from the element row. It is
                ' empty when nothing matches, which selects the fallback below.
                Dim rows() As DataRow = GetView(AppSettings.ExportData.Tables("th_MDL"), BuildMultipleCriteria(mdl_crypt.Decrypt("瘀਎ぅひ"), CStr(mdl.ConvertStr(view(mdl_crypt.Decrypt("瘆਎ぎた")))), mdl_crypt.Decrypt("俀渀攀㔀搀㌀ㅎ"), CStr(mdl.ConvertStr(view(mdl_crypt.Decrypt("瘆਎ようぎ"))))))

                txt_Desc.Text = mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("と੽‴ⱘく")))


                lbl_Name.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("瘀਎ぅひ"))))
                lbl_DataType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("瓗਍‷ⱂ"))))
                Lbl_PeriodType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("と੽‰ⱗ"))))
                lbl_BalanceType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("搀䐀䄀刀价䌀″"))))
                lbl_NameSpace.Text = ""

                lbl_StdLabel.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("瓃਎‰ⱊ"))))
                ' Only rows(0) is read, so when two th_MDL rows match, the second is ignored.
                If (rows.Length > 0) Then
                    Lbl_TagWeight.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(rows(0), mdl_crypt.Decrypt("倀刀䌀‰Ⰵⱂ"))))

                Else

                    Lbl_TagWeight.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("倀刀䌀‰Ⰵⱂ"))))
                End If

                ' Leaving here keeps the plain-named column mapping below from overwriting the
                ' values just set.
                Exit Sub


            ElseIf (frmType = mdl_crypt.Decrypt("瘀਎㐃搀㌀ㅎ")) Then
                ' This works like the export branch, but both the element table and th_MDL come
                ' from the custom tagging form's mdl_ds.
                view = mdl.GetView(FormRegistry.CustomTaggingForm.mdl_ds.Tables(mdl_crypt.Decrypt("瘀਎㐃搀㌀ㅎ")), mdl.BuildFilterString("ⴅㄖひㅗ㙑", Str(id)))(0)
                Dim rows() As DataRow = GetView(FormRegistry.CustomTaggingForm.mdl_ds.Tables("th_MDL"), BuildMultipleCriteria(mdl_crypt.Decrypt("瘀਎ぅひ"), CStr(mdl.ConvertStr(view(mdl_crypt.Decrypt("瘆਎ぎた")))), mdl_crypt.Decrypt("俀渀攀㔀搀㌀ㅎ"), CStr(mdl.ConvertStr(view(mdl_crypt.Decrypt("瘆਎ようぎ"))))))

                txt_Desc.Text = mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("と੽‴ⱘく")))


                lbl_Name.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("瘀਎ぅひ"))))
                lbl_DataType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("瓗਍‷ⱂ"))))
                Lbl_PeriodType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("と੽‰ⱗ"))))
                lbl_BalanceType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("搀䐀䄀刀价䌀″"))))
                lbl_NameSpace.Text = ""

                lbl_StdLabel.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("瓃਎‰ⱊ"))))
                If (rows.Length > 0) Then
                    Lbl_TagWeight.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(rows(0), mdl_crypt.Decrypt("倀刀䌀‰Ⰵⱂ"))))

                Else

                    Lbl_TagWeight.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, mdl_crypt.Decrypt("倀刀䌀‰Ⰵⱂ"))))
                End If

                Exit Sub

            End If

            ' This is reached only by the first two branches, whose tables are read by plain
            ' column names.
            Dim elementName As String = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, "Name")))
            txt_Desc.Text = mdl.ConvertStr(mdl.GetValueFromView(view, ("Description")))
            lbl_Name.Text = elementName

            lbl_DataType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, ("DataType"))))
            Lbl_PeriodType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, ("PeriodType"))))
            lbl_BalanceType.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, ("BalanceType"))))
            ' The namespace label is set empty on every path.
            lbl_NameSpace.Text = ""



            lbl_StdLabel.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, ("Location"))))

            Lbl_TagWeight.Text = CStr(mdl.ConvertStr(mdl.GetValueFromView(view, ("Formula_Aritmatika"))))
        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine(ex.Message)
            txt_Desc.Text = ""
            lbl_Name.Text = ""
            lbl_DataType.Text = ""
            Lbl_PeriodType.Text = ""
            lbl_BalanceType.Text = ""
            lbl_NameSpace.Text = ""
            lbl_StdLabel.Text = ""
            Lbl_TagWeight.Text = ""
        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this handles the form's own FormClosing, so every close disposes the form.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Escape does the same as clicking the picture box: CloseForm first, then closewarning.
    ''' </summary>
    Private Sub Frm_Property_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            CloseForm(Me)
            closewarning()
        End If

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        CloseForm(Me)
        closewarning()
    End Sub

    ''' <summary>
    ''' Load only positions, localizes and colors the form. The data comes from SendOption.
    ''' </summary>
    Private Sub Frm_Property_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        CenterForm(Me)
        Dim barClicked As Boolean = ClickFormBar(Me)
        SetLanguage(Me)
        SetColor2(txt_Desc, EDIT_COLOR)

    End Sub
End Class
