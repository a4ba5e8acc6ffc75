' A form that shows a Word document inside a DSOFramer control. OpenBlankDoc loads
' BlankDocument.doc from the application folder, first copying it there from the Templates
' subfolder if it is missing. AutofitWord fits every table in oDoc to the window, and both
' context-exit handlers call it.
Imports System.IO
Public Class frm_MainWord
    ''' <summary>
    ''' Document whose tables AutofitWord resizes.
    ''' </summary>
    Dim oDoc As Word.Document
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#Region " Windows Form Designer generated code "
    Public Sub SendOption()
        ' The embedded document activates only on double-click.
        AxFramerControl1.ActivationPolicy = DSOFramer.dsoActivationPolicy.dsoActivateDoubleclick

    End Sub
    Public Sub OpenBlankDoc()
        Try
            ' Closes any document already shown before opening the blank one.
            AxFramerControl1.Close()
            If File.Exists(GN_AppPath + "\BlankDocument.doc") Then
                AxFramerControl1.Open(GN_AppPath + "\BlankDocument.doc")
            Else
                If Directory.Exists(GN_AppPath & "\Templates") Then
                    ' Copy throws if the template is absent, and the Catch passes that to
                    ' App_Error_Handle.
                    File.Copy(GN_AppPath & "\Templates\BlankDocument.doc", GN_AppPath + "\BlankDocument.doc")
                Else
                    Dim fol As DirectoryInfo = Directory.CreateDirectory(GN_AppPath & "\Templates")
                    File.Copy(GN_AppPath & "\Templates\BlankDocument.doc", GN_AppPath + "\BlankDocument.doc")
                End If
                AxFramerControl1.Open(GN_AppPath + "\BlankDocument.doc")
            End If

        Catch ex As Exception
            App_Error_Handle(ex)
        End Try


    End Sub

#End Region

    Public Sub AutofitWord()
        Try
            For Each t As Word.Table In Me.oDoc.Tables
                t.AllowAutoFit = True
                ' Stretches each table to the window width.
                t.AutoFitBehavior(Word.WdAutoFitBehavior.wdAutoFitWindow)

            Next

        Catch ex As Exception
            App_Error_Handle(ex)

        End Try

    End Sub
    Private Sub frm_MainWord_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing on close releases the form and its hosted control.
        Me.Dispose()
    End Sub

    Private Sub frm_MainWord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub oDoc_ContextExit(ByVal selection As Word.Selection)
        AutofitWord()
    End Sub

    Private Sub oDoc_ContextMenuExit(ByVal selection As Word.Selection)
        AutofitWord()

    End Sub
End Class
