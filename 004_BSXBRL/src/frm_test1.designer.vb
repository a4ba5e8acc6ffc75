Imports App
Imports App.ManifestKeyHolder
Imports App.ManifestDataHolder

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_test1
    Inherits Form

    Private components As System.ComponentModel.IContainer

    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FlowDiagram1 = New BSXBRL.FlowDiagram()
        Me.SuspendLayout()
        '
        'FlowDiagram1
        '
        Me.FlowDiagram1.BackColor = ColorFactory3.GetColor()
        Me.FlowDiagram1.Location = New System.Drawing.Point(GetInt(197380), GetInt(197384))
        Me.FlowDiagram1.Name = GetString2(304462)
        Me.FlowDiagram1.Size = New System.Drawing.Size(GetInt(197388), GetInt(197392))
        Me.FlowDiagram1.TabIndex = GetInt(197396)
        '
        'frm_test1
        '
        Me.ClientSize = New System.Drawing.Size(GetInt(197400), GetInt(197404))
        Me.Controls.Add(Me.FlowDiagram1)
        Me.Name = GetString2(349793)
        Me.ResumeLayout(GetInt(197408) <> 0)

    End Sub
    Friend WithEvents FlowDiagram1 As FlowDiagram
End Class
