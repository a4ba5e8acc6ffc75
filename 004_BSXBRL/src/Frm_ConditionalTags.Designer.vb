Partial Class Frm_ConditionalTags
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ConditionalTags))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.HtmlEditor2 = New SpiceLogic.WinHTMLEditor.HTMLEditorControl()
        Me.HtmlEditor1 = New SpiceLogic.WinHTMLEditor.HTMLEditorControl()
        Me.HtmlEditor3 = New SpiceLogic.WinHTMLEditor.HTMLEditorControl()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.HtmlEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HtmlEditor2.SuspendLayout()
        CType(Me.HtmlEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HtmlEditor1.SuspendLayout()
        CType(Me.HtmlEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HtmlEditor3.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.HtmlEditor2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.HtmlEditor1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.HtmlEditor3)
        Me.SplitContainer1.Size = New System.Drawing.Size(485, 206)
        Me.SplitContainer1.SplitterDistance = 100
        Me.SplitContainer1.TabIndex = 13
        '
        'HtmlEditor2
        '
        Me.HtmlEditor2.ActiveViewType = SpiceLogic.WinHTMLEditor.HTMLEditorControl.ViewTypes.Html
        Me.HtmlEditor2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HtmlEditor2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HtmlEditor2.FontName = New Drawing.Font("Times New Roman", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor2.ImagePath = Nothing
        Me.HtmlEditor2.IsStandAlone = False
        Me.HtmlEditor2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HtmlEditor2.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor2.MenuFont = New Drawing.Font("Segoe UI", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor2.Name = "HtmlEditor2"
        Me.HtmlEditor2.ScrollBars = System.Windows.Forms.ScrollBarVisibility.Vertical
        Me.HtmlEditor2.Size = New System.Drawing.Size(0, 66)
        Me.HtmlEditor2.SpellCheck.ClientID = Me.HtmlEditor2
        Me.HtmlEditor2.SpellCheck.CustomDictionary = CType(resources.GetObject("HtmlEditor2.SpellCheck.CustomDictionary"), System.Collections.Generic.List(Of String))
        Me.HtmlEditor2.SpellCheck.EditorToolbar.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.HtmlEditor2.SpellCheck.EditorToolbar.Location = New System.Drawing.Point(0, 58)
        Me.HtmlEditor2.SpellCheck.EditorToolbar.Name = "EditorToolbar"
        Me.HtmlEditor2.SpellCheck.EditorToolbar.Size = New System.Drawing.Size(486, 58)
        Me.HtmlEditor2.SpellCheck.EditorToolbar.TabIndex = 1
        Me.HtmlEditor2.SpellCheck.RichEdit.ClientID = Me.HtmlEditor2.SpellCheck
        Me.HtmlEditor2.SpellCheck.RichEdit.Location = New System.Drawing.Point(3, 50)
        Me.HtmlEditor2.SpellCheck.RichEdit.Name = "RichEdit"
        Me.HtmlEditor2.SpellCheck.RichEdit.ReadOnly = True
        Me.HtmlEditor2.SpellCheck.RichEdit.Size = New System.Drawing.Size(333, 8)
        Me.HtmlEditor2.SpellCheck.RichEdit.TabIndex = 1
        Me.HtmlEditor2.SpellCheck.Spell.AlphabeticSuggestion = False
        Me.HtmlEditor2.SpellCheck.Spell.ClientID = Nothing
        Me.HtmlEditor2.SpellCheck.Spell.Culture = New System.Globalization.CultureInfo("en-US")
        Me.HtmlEditor2.SpellCheck.Spell.CultureString = "en-US"
        Me.HtmlEditor2.SpellCheck.Spell.DictionaryFolder = Nothing
        Me.HtmlEditor2.SpellCheck.Spell.EnableCustomDictionary = Nothing
        Me.HtmlEditor2.SpellCheck.Spell.IgnoreAllCaps = False
        resources.ApplyResources(Me.HtmlEditor2.ToolBars, "HtmlEditor2.ToolBars")
        Me.HtmlEditor2.UseRelativeImageUrls = False
        Me.HtmlEditor2.UseSpellCheck = False
        '
        'HtmlEditor1
        '
        Me.HtmlEditor1.ActiveViewType = SpiceLogic.WinHTMLEditor.HTMLEditorControl.ViewTypes.Html
        Me.HtmlEditor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HtmlEditor1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HtmlEditor1.FontName = New Drawing.Font("Times New Roman", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor1.ImagePath = Nothing
        Me.HtmlEditor1.IsStandAlone = False
        Me.HtmlEditor1.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor1.MenuFont = New Drawing.Font("Segoe UI", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor1.Name = "HtmlEditor1"
        Me.HtmlEditor1.ScrollBars = System.Windows.Forms.ScrollBarVisibility.Vertical
        Me.HtmlEditor1.Size = New System.Drawing.Size(485, 100)
        Me.HtmlEditor1.SpellCheck.ClientID = Me.HtmlEditor1
        Me.HtmlEditor1.SpellCheck.CustomDictionary = CType(resources.GetObject("HtmlEditor1.SpellCheck.CustomDictionary"), System.Collections.Generic.List(Of String))
        Me.HtmlEditor1.SpellCheck.EditorToolbar.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.HtmlEditor1.SpellCheck.EditorToolbar.Location = New System.Drawing.Point(1, 31)
        Me.HtmlEditor1.SpellCheck.EditorToolbar.Name = "EditorToolbar"
        Me.HtmlEditor1.SpellCheck.EditorToolbar.Size = New System.Drawing.Size(43, 1)
        Me.HtmlEditor1.SpellCheck.EditorToolbar.TabIndex = 1
        Me.HtmlEditor1.SpellCheck.RichEdit.ClientID = Me.HtmlEditor1.SpellCheck
        Me.HtmlEditor1.SpellCheck.RichEdit.Location = New System.Drawing.Point(3, 29)
        Me.HtmlEditor1.SpellCheck.RichEdit.Name = "RichEdit"
        Me.HtmlEditor1.SpellCheck.RichEdit.ReadOnly = True
        Me.HtmlEditor1.SpellCheck.RichEdit.Size = New System.Drawing.Size(100, 5)
        Me.HtmlEditor1.SpellCheck.RichEdit.TabIndex = 1
        Me.HtmlEditor1.SpellCheck.Spell.AlphabeticSuggestion = False
        Me.HtmlEditor1.SpellCheck.Spell.ClientID = Nothing
        Me.HtmlEditor1.SpellCheck.Spell.Culture = New System.Globalization.CultureInfo("en-US")
        Me.HtmlEditor1.SpellCheck.Spell.CultureString = "en-US"
        Me.HtmlEditor1.SpellCheck.Spell.DictionaryFolder = Nothing
        Me.HtmlEditor1.SpellCheck.Spell.EnableCustomDictionary = Nothing
        Me.HtmlEditor1.SpellCheck.Spell.IgnoreAllCaps = False
        resources.ApplyResources(Me.HtmlEditor1.ToolBars, "HtmlEditor1.ToolBars")
        Me.HtmlEditor1.UseRelativeImageUrls = False
        Me.HtmlEditor1.UseSpellCheck = False
        '
        'HtmlEditor3
        '
        Me.HtmlEditor3.ActiveViewType = SpiceLogic.WinHTMLEditor.HTMLEditorControl.ViewTypes.Html
        Me.HtmlEditor3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HtmlEditor3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HtmlEditor3.BottomToolbarExtension.Add("cbo_string")
        Me.HtmlEditor3.BottomToolbarExtension.Add("Btn_Display")
        Me.HtmlEditor3.FontName = New Drawing.Font("Times New Roman", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor3.ImagePath = Nothing
        Me.HtmlEditor3.IsStandAlone = False
        Me.HtmlEditor3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HtmlEditor3.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor3.MenuFont = New Drawing.Font("Segoe UI", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HtmlEditor3.Name = "HtmlEditor3"
        Me.HtmlEditor3.ScrollBars = System.Windows.Forms.ScrollBarVisibility.Vertical
        Me.HtmlEditor3.Size = New System.Drawing.Size(485, 102)
        Me.HtmlEditor3.SpellCheck.ClientID = Me.HtmlEditor3
        Me.HtmlEditor3.SpellCheck.CustomDictionary = CType(resources.GetObject("HtmlEditor3.SpellCheck.CustomDictionary"), System.Collections.Generic.List(Of String))
        Me.HtmlEditor3.SpellCheck.EditorToolbar.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.HtmlEditor3.SpellCheck.EditorToolbar.Location = New System.Drawing.Point(0, 0)
        Me.HtmlEditor3.SpellCheck.EditorToolbar.Name = "EditorToolbar"
        Me.HtmlEditor3.SpellCheck.EditorToolbar.Size = New System.Drawing.Size(102, 1)
        Me.HtmlEditor3.SpellCheck.EditorToolbar.TabIndex = 1
        Me.HtmlEditor3.SpellCheck.RichEdit.ClientID = Me.HtmlEditor3.SpellCheck
        Me.HtmlEditor3.SpellCheck.RichEdit.Location = New System.Drawing.Point(0, 1)
        Me.HtmlEditor3.SpellCheck.RichEdit.Name = "RichEdit"
        Me.HtmlEditor3.SpellCheck.RichEdit.ReadOnly = True
        Me.HtmlEditor3.SpellCheck.RichEdit.Size = New System.Drawing.Size(100, 2)
        Me.HtmlEditor3.SpellCheck.RichEdit.TabIndex = 1
        Me.HtmlEditor3.SpellCheck.Spell.AlphabeticSuggestion = False
        Me.HtmlEditor3.SpellCheck.Spell.ClientID = Nothing
        Me.HtmlEditor3.SpellCheck.Spell.Culture = New System.Globalization.CultureInfo("en-US")
        Me.HtmlEditor3.SpellCheck.Spell.CultureString = "en-US"
        Me.HtmlEditor3.SpellCheck.Spell.DictionaryFolder = Nothing
        Me.HtmlEditor3.SpellCheck.Spell.EnableCustomDictionary = Nothing
        Me.HtmlEditor3.SpellCheck.Spell.IgnoreAllCaps = False
        resources.ApplyResources(Me.HtmlEditor3.ToolBars, "HtmlEditor3.ToolBars")
        Me.HtmlEditor3.UseSpellCheck = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Close)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer2.Size = New System.Drawing.Size(485, 246)
        Me.SplitContainer2.SplitterDistance = 208
        Me.SplitContainer2.TabIndex = 4
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(390, 5)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(85, 25)
        Me.btn_Close.TabIndex = 9
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(295, 5)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(85, 25)
        Me.btn_Save.TabIndex = 10
        Me.btn_Save.Text = "Save Note"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer3.Size = New System.Drawing.Size(485, 460)
        Me.SplitContainer3.SplitterDistance = 210
        Me.SplitContainer3.TabIndex = 5
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer4.Size = New System.Drawing.Size(485, 210)
        Me.SplitContainer4.SplitterDistance = 279
        Me.SplitContainer4.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 16)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Label2"
        '
        'Frm_ConditionalTags
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(485, 460)
        Me.Controls.Add(Me.SplitContainer3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_ConditionalTags"
        Me.Text = "Frm_ConditionalTags"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.HtmlEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HtmlEditor2.ResumeLayout(False)
        Me.HtmlEditor2.PerformLayout()
        CType(Me.HtmlEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HtmlEditor1.ResumeLayout(False)
        Me.HtmlEditor1.PerformLayout()
        CType(Me.HtmlEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HtmlEditor3.ResumeLayout(False)
        Me.HtmlEditor3.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.Panel2.PerformLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
