<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegSetting
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegSetting))
        Me.lblTextOnGlass = New System.Windows.Forms.Label()
        Me.picGlassArea = New System.Windows.Forms.PictureBox()
        Me.picGlassIcon = New System.Windows.Forms.PictureBox()
        Me.lblLine = New System.Windows.Forms.Label()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tabGeneral = New DevExpress.XtraTab.XtraTabPage()
        Me.UserRoundedSkinPanel1 = New UserRoundedSkinPanel()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tabSecure = New DevExpress.XtraTab.XtraTabPage()
        Me.UserRoundedSkinPanel2 = New UserRoundedSkinPanel()
        Me.GridControl2 = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tabSkin = New DevExpress.XtraTab.XtraTabPage()
        Me.ListBoxControl1 = New DevExpress.XtraEditors.ListBoxControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSaveClose = New DevExpress.XtraEditors.SimpleButton()
        Me.UserRoundedSkinPanel3 = New UserRoundedSkinPanel()
        CType(Me.picGlassArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGlassIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.UserRoundedSkinPanel1.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSecure.SuspendLayout()
        Me.UserRoundedSkinPanel2.SuspendLayout()
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSkin.SuspendLayout()
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserRoundedSkinPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTextOnGlass
        '
        Me.lblTextOnGlass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTextOnGlass.BackColor = System.Drawing.SystemColors.Control
        Me.lblTextOnGlass.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblTextOnGlass.Location = New System.Drawing.Point(6, 5)
        Me.lblTextOnGlass.Name = "lblTextOnGlass"
        Me.lblTextOnGlass.Size = New System.Drawing.Size(503, 54)
        Me.lblTextOnGlass.TabIndex = 11
        Me.lblTextOnGlass.Text = "Application settings allow you to store and retrieve property settings " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and other informa" & _
            "tion for your application dynamically."
        Me.lblTextOnGlass.Visible = False
        '
        'picGlassArea
        '
        Me.picGlassArea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picGlassArea.BackColor = System.Drawing.Color.White
        Me.picGlassArea.Location = New System.Drawing.Point(0, 0)
        Me.picGlassArea.Name = "picGlassArea"
        Me.picGlassArea.Size = New System.Drawing.Size(600, 80)
        Me.picGlassArea.TabIndex = 10
        Me.picGlassArea.TabStop = False
        Me.picGlassArea.Visible = False
        '
        'picGlassIcon
        '
        Me.picGlassIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picGlassIcon.BackColor = System.Drawing.Color.Transparent
        Me.picGlassIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picGlassIcon.Image = CType(resources.GetObject("picGlassIcon.Image"), System.Drawing.Image)
        Me.picGlassIcon.Location = New System.Drawing.Point(523, 5)
        Me.picGlassIcon.Name = "picGlassIcon"
        Me.picGlassIcon.Size = New System.Drawing.Size(64, 64)
        Me.picGlassIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picGlassIcon.TabIndex = 16
        Me.picGlassIcon.TabStop = False
        '
        'lblLine
        '
        Me.lblLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLine.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblLine.Location = New System.Drawing.Point(0, 78)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(600, 1)
        Me.lblLine.TabIndex = 18
        Me.lblLine.Visible = False
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl1.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XtraTabControl1.AppearancePage.Header.Options.UseFont = True
        Me.XtraTabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XtraTabControl1.Location = New System.Drawing.Point(16, 92)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tabGeneral
        Me.XtraTabControl1.Size = New System.Drawing.Size(559, 309)
        Me.XtraTabControl1.TabIndex = 21
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabGeneral, Me.tabSecure, Me.tabSkin})
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.UserRoundedSkinPanel1)
        Me.tabGeneral.ImageOptions.SvgImage = CType(resources.GetObject("tabGeneral.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.tabGeneral.ImageOptions.SvgImageSize = New System.Drawing.Size(16, 16)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(557, 278)
        Me.tabGeneral.Text = "General"
        '
        'UserRoundedSkinPanel1
        '
        Me.UserRoundedSkinPanel1.BorderStyle = DevExpress.XtraEditors.RoundedSkinPanel.RoundedBorderStyle.None
        Me.UserRoundedSkinPanel1.Controls.Add(Me.GridControl1)
        Me.UserRoundedSkinPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserRoundedSkinPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UserRoundedSkinPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.UserRoundedSkinPanel1.Name = "UserRoundedSkinPanel1"
        Me.UserRoundedSkinPanel1.Size = New System.Drawing.Size(557, 278)
        Me.UserRoundedSkinPanel1.TabIndex = 2
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(17, 17)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(523, 244)
        Me.GridControl1.TabIndex = 1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'tabSecure
        '
        Me.tabSecure.Controls.Add(Me.UserRoundedSkinPanel2)
        Me.tabSecure.ImageOptions.SvgImage = CType(resources.GetObject("tabSecure.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.tabSecure.ImageOptions.SvgImageSize = New System.Drawing.Size(16, 16)
        Me.tabSecure.Name = "tabSecure"
        Me.tabSecure.PageVisible = False
        Me.tabSecure.Size = New System.Drawing.Size(557, 278)
        Me.tabSecure.Text = "Security"
        '
        'UserRoundedSkinPanel2
        '
        Me.UserRoundedSkinPanel2.BorderStyle = DevExpress.XtraEditors.RoundedSkinPanel.RoundedBorderStyle.None
        Me.UserRoundedSkinPanel2.Controls.Add(Me.GridControl2)
        Me.UserRoundedSkinPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserRoundedSkinPanel2.Location = New System.Drawing.Point(0, 0)
        Me.UserRoundedSkinPanel2.Name = "UserRoundedSkinPanel2"
        Me.UserRoundedSkinPanel2.Size = New System.Drawing.Size(557, 278)
        Me.UserRoundedSkinPanel2.TabIndex = 3
        '
        'GridControl2
        '
        Me.GridControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl2.Location = New System.Drawing.Point(17, 17)
        Me.GridControl2.MainView = Me.GridView2
        Me.GridControl2.Name = "GridControl2"
        Me.GridControl2.Size = New System.Drawing.Size(523, 244)
        Me.GridControl2.TabIndex = 2
        Me.GridControl2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GridView2.GridControl = Me.GridControl2
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'tabSkin
        '
        Me.tabSkin.Controls.Add(Me.UserRoundedSkinPanel3)
        Me.tabSkin.ImageOptions.SvgImage = CType(resources.GetObject("tabSkin.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.tabSkin.ImageOptions.SvgImageSize = New System.Drawing.Size(16, 16)
        Me.tabSkin.Name = "tabSkin"
        Me.tabSkin.PageVisible = False
        Me.tabSkin.Size = New System.Drawing.Size(557, 278)
        Me.tabSkin.Text = "Skin"
        '
        'ListBoxControl1
        '
        Me.ListBoxControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxControl1.Appearance.Options.UseFont = True
        Me.ListBoxControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ListBoxControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxControl1.Location = New System.Drawing.Point(17, 17)
        Me.ListBoxControl1.Name = "ListBoxControl1"
        Me.ListBoxControl1.Size = New System.Drawing.Size(523, 244)
        Me.ListBoxControl1.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(470, 421)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(105, 38)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "&Cancel"
        '
        'btnSaveClose
        '
        Me.btnSaveClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveClose.Appearance.Options.UseFont = True
        Me.btnSaveClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSaveClose.ImageOptions.SvgImage = CType(resources.GetObject("btnSaveClose.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btnSaveClose.ImageOptions.SvgImageSize = New System.Drawing.Size(24, 24)
        Me.btnSaveClose.Location = New System.Drawing.Point(325, 421)
        Me.btnSaveClose.Name = "btnSaveClose"
        Me.btnSaveClose.Size = New System.Drawing.Size(139, 38)
        Me.btnSaveClose.TabIndex = 19
        Me.btnSaveClose.Text = "&Save and Close"
        '
        'UserRoundedSkinPanel3
        '
        Me.UserRoundedSkinPanel3.BorderStyle = DevExpress.XtraEditors.RoundedSkinPanel.RoundedBorderStyle.None
        Me.UserRoundedSkinPanel3.Controls.Add(Me.ListBoxControl1)
        Me.UserRoundedSkinPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserRoundedSkinPanel3.Location = New System.Drawing.Point(0, 0)
        Me.UserRoundedSkinPanel3.Name = "UserRoundedSkinPanel3"
        Me.UserRoundedSkinPanel3.Size = New System.Drawing.Size(557, 278)
        Me.UserRoundedSkinPanel3.TabIndex = 5
        '
        'frmRegSetting
        '
        Me.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 472)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSaveClose)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.picGlassIcon)
        Me.Controls.Add(Me.lblTextOnGlass)
        Me.Controls.Add(Me.picGlassArea)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.SvgImage = CType(resources.GetObject("frmRegSetting.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.Name = "frmRegSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Application Settings"
        CType(Me.picGlassArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGlassIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.UserRoundedSkinPanel1.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSecure.ResumeLayout(False)
        Me.UserRoundedSkinPanel2.ResumeLayout(False)
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSkin.ResumeLayout(False)
        CType(Me.ListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserRoundedSkinPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblTextOnGlass As System.Windows.Forms.Label
    Private WithEvents picGlassArea As System.Windows.Forms.PictureBox
    Friend WithEvents picGlassIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabSecure As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GridControl2 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabSkin As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ListBoxControl1 As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents UserRoundedSkinPanel1 As UserRoundedSkinPanel
    Friend WithEvents UserRoundedSkinPanel2 As UserRoundedSkinPanel
    Friend WithEvents UserRoundedSkinPanel3 As UserRoundedSkinPanel
End Class
