' Shows a status notice in Label38 as the share-capital fields gain or lose focus, and copies
' values down the authorised, issued, subscribed and paid-up chain when an authorised field is
' left. Each Enter handler restyles and clears the label from lookup values. The Leave handler
' does the same, then sets looked-up text before filling the empty fields.
Imports System.Windows.Forms

Partial Public Class Frm_Detailsofsharecapital
    Inherits System.Windows.Forms.Form

    Private Sub FillEmptyShareFields(sender As Object, e As EventArgs) Handles txt_AuthShareNum.Leave, txt_AuthNominalvalue.Leave
        ' The colour channels and the visibility flag come from lookup values, so what the label
        ' shows is set outside this code.
        Label38.BackColor = Color.FromArgb(AppHelpers.EnumLookup.GetInt(150324), AppHelpers.EnumLookup.GetInt(150328), AppHelpers.EnumLookup.GetInt(150332))
        Label38.Text = ""
        Label38.Visible = (AppHelpers.EnumLookup.GetInt(150336) <> 0)
        ' Refresh repaints at once, so the cleared label is drawn before the text below replaces
        ' it.
        Label38.Refresh()

        Label38.Text = AppHelpers.ManifestDataHolder.GetString2(256811)
        Label38.Visible = (AppHelpers.EnumLookup.GetInt(150340) <> 0)
        Label38.Refresh()

        ' Each step reads the field the step before may have filled. With authorised at 1000 and
        ' the rest empty, issued, subscribed and paid-up all become 1000; if issued already holds
        ' 800, subscribed and paid-up get 800. Only empty fields are overwritten.
        If String.IsNullOrEmpty(txt_IssuedShareNum.Text) Then txt_IssuedShareNum.Text = txt_AuthShareNum.Text
        If String.IsNullOrEmpty(txt_SubscribedShareNum.Text) Then txt_SubscribedShareNum.Text = txt_IssuedShareNum.Text
        If String.IsNullOrEmpty(txt_PaidupShareNum.Text) Then txt_PaidupShareNum.Text = txt_SubscribedShareNum.Text

        ' Nominal values follow the same cascade, ending in txt_subpaidupnominal.
        If String.IsNullOrEmpty(txt_IssuedNominalvalue.Text) Then txt_IssuedNominalvalue.Text = txt_AuthNominalvalue.Text
        If String.IsNullOrEmpty(txt_SubscribedNominalvalue.Text) Then txt_SubscribedNominalvalue.Text = txt_IssuedNominalvalue.Text
        If String.IsNullOrEmpty(txt_subpaidupnominal.Text) Then txt_subpaidupnominal.Text = txt_SubscribedNominalvalue.Text

    End Sub

    Private Sub ShowPaidUpNotice(sender As Object, e As EventArgs) Handles txt_PaidupShareNum.Enter
        ' This is the same reset as the other Enter handlers, differing only in which lookup
        ' values supply the colour and visibility.
        Label38.BackColor = Color.FromArgb(AppHelpers.EnumLookup.GetInt(150344), AppHelpers.EnumLookup.GetInt(150348), AppHelpers.EnumLookup.GetInt(150352))
        Label38.Text = ""
        Label38.Visible = (AppHelpers.EnumLookup.GetInt(150356) <> 0)
        Label38.Refresh()
    End Sub

    Private Sub ShowSubscribedNotice(sender As Object, e As EventArgs) Handles txt_SubscribedShareNum.Enter
        Label38.BackColor = Color.FromArgb(AppHelpers.EnumLookup.GetInt(150360), AppHelpers.EnumLookup.GetInt(150364), AppHelpers.EnumLookup.GetInt(150368))
        Label38.Text = ""
        Label38.Visible = (AppHelpers.EnumLookup.GetInt(150372) <> 0)
        Label38.Refresh()
    End Sub

    Private Sub ShowIssuedNotice(sender As Object, e As EventArgs) Handles txt_IssuedShareNum.Enter
        Label38.BackColor = Color.FromArgb(AppHelpers.EnumLookup.GetInt(150376), AppHelpers.EnumLookup.GetInt(150380), AppHelpers.EnumLookup.GetInt(150384))
        Label38.Text = ""
        Label38.Visible = (AppHelpers.EnumLookup.GetInt(150388) <> 0)
        Label38.Refresh()
    End Sub

    Private Sub ShowAuthorisedNotice(sender As Object, e As EventArgs) Handles txt_AuthShareNum.Enter
        Label38.BackColor = Color.FromArgb(AppHelpers.EnumLookup.GetInt(150392), AppHelpers.EnumLookup.GetInt(150396), AppHelpers.EnumLookup.GetInt(150400))
        Label38.Text = ""
        Label38.Visible = (AppHelpers.EnumLookup.GetInt(150404) <> 0)
        Label38.Refresh()
    End Sub

    Private Sub OnLeaveNoop(sender As Object, e As EventArgs)
    End Sub

End Class
