<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPI
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPI))
        Me.tlpWebItems = New System.Windows.Forms.TableLayoutPanel()
        Me.btnMenu = New J2.myButton()
        Me.MyTabControl1 = New J2.myTabControl()
        Me.tpSpecs = New J2.myTabPage()
        Me.ucSpecsCollectionEditor = New J2.ucBaseCollectionEditor()
        Me.tpOther = New J2.myTabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblURL = New J2.myLabel()
        Me.txtURL = New J2.myTextBox()
        Me.lblColours = New J2.myLabel()
        Me.txtColours = New J2.myTextBox()
        Me.UcColoursDisplay1 = New CC_WebData_PI.ucColoursDisplay()
        Me.tpSpecialOffer = New J2.myTabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.MyLabel2 = New J2.myLabel()
        Me.MyLabel1 = New J2.myLabel()
        Me.MyLabel3 = New J2.myLabel()
        Me.spnSPNo = New J2.myNumericUpDown()
        Me.txtSpecialOffer = New J2.myTextBox()
        Me.txtDateFrom = New J2.myDateTimePicker()
        Me.txtDateTo = New J2.myDateTimePicker()
        Me.tlpWebItems.SuspendLayout()
        Me.MyTabControl1.SuspendLayout()
        Me.tpSpecs.SuspendLayout()
        Me.tpOther.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tpSpecialOffer.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.spnSPNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpWebItems
        '
        Me.tlpWebItems.ColumnCount = 1
        Me.tlpWebItems.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpWebItems.Controls.Add(Me.btnMenu, 0, 0)
        Me.tlpWebItems.Controls.Add(Me.MyTabControl1, 0, 1)
        Me.tlpWebItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpWebItems.Location = New System.Drawing.Point(0, 0)
        Me.tlpWebItems.Name = "tlpWebItems"
        Me.tlpWebItems.RowCount = 2
        Me.tlpWebItems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpWebItems.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpWebItems.Size = New System.Drawing.Size(418, 244)
        Me.tlpWebItems.TabIndex = 17
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.AutoSize = True
        Me.btnMenu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnMenu.Image = CType(resources.GetObject("btnMenu.Image"), System.Drawing.Image)
        Me.btnMenu.Location = New System.Drawing.Point(400, 3)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Size = New System.Drawing.Size(15, 12)
        Me.btnMenu.TabIndex = 11
        Me.btnMenu.UseVisualStyleBackColor = True
        '
        'MyTabControl1
        '
        Me.MyTabControl1.Controls.Add(Me.tpSpecs)
        Me.MyTabControl1.Controls.Add(Me.tpOther)
        Me.MyTabControl1.Controls.Add(Me.tpSpecialOffer)
        Me.MyTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyTabControl1.Location = New System.Drawing.Point(0, 18)
        Me.MyTabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.MyTabControl1.Name = "MyTabControl1"
        Me.MyTabControl1.Size = New System.Drawing.Size(418, 226)
        Me.MyTabControl1.TabIndex = 12
        '
        'tpSpecs
        '
        Me.tpSpecs.Controls.Add(Me.ucSpecsCollectionEditor)
        Me.tpSpecs.Location = New System.Drawing.Point(4, 22)
        Me.tpSpecs.Name = "tpSpecs"
        Me.tpSpecs.Size = New System.Drawing.Size(410, 200)
        Me.tpSpecs.TabIndex = 0
        Me.tpSpecs.Text = "Specs"
        '
        'ucSpecsCollectionEditor
        '
        Me.ucSpecsCollectionEditor.Collection = Nothing
        Me.ucSpecsCollectionEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucSpecsCollectionEditor.Location = New System.Drawing.Point(0, 0)
        Me.ucSpecsCollectionEditor.Name = "ucSpecsCollectionEditor"
        Me.ucSpecsCollectionEditor.Size = New System.Drawing.Size(410, 200)
        Me.ucSpecsCollectionEditor.TabIndex = 0
        Me.ucSpecsCollectionEditor.Types = New System.Type(-1) {}
        '
        'tpOther
        '
        Me.tpOther.Controls.Add(Me.TableLayoutPanel1)
        Me.tpOther.Location = New System.Drawing.Point(4, 22)
        Me.tpOther.Name = "tpOther"
        Me.tpOther.Size = New System.Drawing.Size(410, 200)
        Me.tpOther.TabIndex = 1
        Me.tpOther.Text = "Other"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblURL, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtURL, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblColours, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtColours, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UcColoursDisplay1, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(410, 200)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblURL
        '
        Me.lblURL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblURL.AutoSize = True
        Me.lblURL.Location = New System.Drawing.Point(16, 115)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblURL.Size = New System.Drawing.Size(32, 18)
        Me.lblURL.TabIndex = 1
        Me.lblURL.Text = "URL:"
        '
        'txtURL
        '
        Me.txtURL.CueString = "Item URL"
        Me.txtURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtURL.Location = New System.Drawing.Point(54, 118)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtURL.Size = New System.Drawing.Size(353, 20)
        Me.txtURL.TabIndex = 4
        '
        'lblColours
        '
        Me.lblColours.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblColours.AutoSize = True
        Me.lblColours.Location = New System.Drawing.Point(3, 58)
        Me.lblColours.Name = "lblColours"
        Me.lblColours.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblColours.Size = New System.Drawing.Size(45, 18)
        Me.lblColours.TabIndex = 0
        Me.lblColours.Text = "Colours:"
        '
        'txtColours
        '
        Me.txtColours.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtColours.CueString = "Available Colours (eg #001122,#AF030C)"
        Me.txtColours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtColours.Location = New System.Drawing.Point(54, 61)
        Me.txtColours.Name = "txtColours"
        Me.txtColours.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtColours.Size = New System.Drawing.Size(353, 20)
        Me.txtColours.TabIndex = 2
        Me.txtColours.TextType.RegExOffLine = "^(\#[0-9a-fA-F]{6}(,\#[0-9a-fA-F]{6}){0,10}){0,1}$"
        Me.txtColours.TextType.Type = "Custom"
        '
        'UcColoursDisplay1
        '
        Me.UcColoursDisplay1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcColoursDisplay1.HTMLColours = ""
        Me.UcColoursDisplay1.Location = New System.Drawing.Point(54, 87)
        Me.UcColoursDisplay1.MaximumSize = New System.Drawing.Size(0, 20)
        Me.UcColoursDisplay1.MinimumSize = New System.Drawing.Size(0, 20)
        Me.UcColoursDisplay1.Name = "UcColoursDisplay1"
        Me.UcColoursDisplay1.Size = New System.Drawing.Size(353, 20)
        Me.UcColoursDisplay1.TabIndex = 3
        '
        'tpSpecialOffer
        '
        Me.tpSpecialOffer.Controls.Add(Me.TableLayoutPanel2)
        Me.tpSpecialOffer.Location = New System.Drawing.Point(4, 22)
        Me.tpSpecialOffer.Name = "tpSpecialOffer"
        Me.tpSpecialOffer.Size = New System.Drawing.Size(410, 200)
        Me.tpSpecialOffer.TabIndex = 2
        Me.tpSpecialOffer.Text = "Special Offer"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.MyLabel2, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyLabel1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyLabel3, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.spnSPNo, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtSpecialOffer, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDateFrom, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDateTo, 2, 3)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 5
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(410, 200)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'MyLabel2
        '
        Me.MyLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyLabel2.AutoSize = True
        Me.MyLabel2.Location = New System.Drawing.Point(42, 74)
        Me.MyLabel2.Name = "MyLabel2"
        Me.MyLabel2.Padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.MyLabel2.Size = New System.Drawing.Size(71, 19)
        Me.MyLabel2.TabIndex = 2
        Me.MyLabel2.Text = "Special Offer:"
        '
        'MyLabel1
        '
        Me.MyLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyLabel1.AutoSize = True
        Me.MyLabel1.Location = New System.Drawing.Point(3, 48)
        Me.MyLabel1.Name = "MyLabel1"
        Me.MyLabel1.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.MyLabel1.Size = New System.Drawing.Size(110, 18)
        Me.MyLabel1.TabIndex = 0
        Me.MyLabel1.Text = "Selling Price # to use:"
        '
        'MyLabel3
        '
        Me.MyLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyLabel3.AutoSize = True
        Me.MyLabel3.Location = New System.Drawing.Point(26, 100)
        Me.MyLabel3.Name = "MyLabel3"
        Me.MyLabel3.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.MyLabel3.Size = New System.Drawing.Size(87, 18)
        Me.MyLabel3.TabIndex = 4
        Me.MyLabel3.Text = "Eff. Date Range:"
        '
        'spnSPNo
        '
        Me.spnSPNo.Location = New System.Drawing.Point(119, 51)
        Me.spnSPNo.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.spnSPNo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnSPNo.Name = "spnSPNo"
        Me.spnSPNo.Size = New System.Drawing.Size(43, 20)
        Me.spnSPNo.TabIndex = 1
        Me.spnSPNo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtSpecialOffer
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtSpecialOffer, 2)
        Me.txtSpecialOffer.CueString = "Special Offer Description"
        Me.txtSpecialOffer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSpecialOffer.Location = New System.Drawing.Point(119, 77)
        Me.txtSpecialOffer.Name = "txtSpecialOffer"
        Me.txtSpecialOffer.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtSpecialOffer.Size = New System.Drawing.Size(288, 20)
        Me.txtSpecialOffer.TabIndex = 3
        '
        'txtDateFrom
        '
        Me.txtDateFrom.DefaultTS = System.TimeSpan.Parse("00:00:00")
        Me.txtDateFrom.Location = New System.Drawing.Point(119, 103)
        Me.txtDateFrom.Name = "txtDateFrom"
        Me.txtDateFrom.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtDateFrom.Size = New System.Drawing.Size(95, 20)
        Me.txtDateFrom.TabIndex = 5
        Me.txtDateFrom.TextType.RegExOnLine = "^((0|0?[1-9]|[1-2][0-9]|3[0-1])?|(0?[1-9]|[1-2][0-9]|3[0-1])(([-./\\])(0?[1-9]?|1?" &
    "[012]?))?|(0?[1-9]|[1-2][0-9]|3[0-1])((?<sep>[-./\\])(0?[1-9]|1[012])\k<sep>)(\d{0," &
    "2}|(19|20)\d{0,2})?)?$"
        Me.txtDateFrom.TextType.Type = "Custom"
        '
        'txtDateTo
        '
        Me.txtDateTo.DefaultTS = System.TimeSpan.Parse("00:00:00")
        Me.txtDateTo.Location = New System.Drawing.Point(220, 103)
        Me.txtDateTo.Name = "txtDateTo"
        Me.txtDateTo.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtDateTo.Size = New System.Drawing.Size(95, 20)
        Me.txtDateTo.TabIndex = 6
        Me.txtDateTo.TextType.RegExOnLine = "^((0|0?[1-9]|[1-2][0-9]|3[0-1])?|(0?[1-9]|[1-2][0-9]|3[0-1])(([-./\\])(0?[1-9]?|1?" &
    "[012]?))?|(0?[1-9]|[1-2][0-9]|3[0-1])((?<sep>[-./\\])(0?[1-9]|1[012])\k<sep>)(\d{0," &
    "2}|(19|20)\d{0,2})?)?$"
        Me.txtDateTo.TextType.Type = "Custom"
        '
        'ucPI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpWebItems)
        MyBase.Name = "ucPI"
        Me.Size = New System.Drawing.Size(418, 244)
        Me.tlpWebItems.ResumeLayout(False)
        Me.tlpWebItems.PerformLayout()
        Me.MyTabControl1.ResumeLayout(False)
        Me.tpSpecs.ResumeLayout(False)
        Me.tpOther.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tpSpecialOffer.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.spnSPNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMenu As J2.myButton
    Friend WithEvents tlpWebItems As TableLayoutPanel
    Friend WithEvents MyTabControl1 As J2.myTabControl
    Friend WithEvents tpOther As J2.myTabPage
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblURL As J2.myLabel
    Friend WithEvents txtURL As J2.myTextBox
    Friend WithEvents tpSpecialOffer As J2.myTabPage
    Friend WithEvents lblColours As J2.myLabel
    Friend WithEvents txtColours As J2.myTextBox
    Friend WithEvents UcColoursDisplay1 As ucColoursDisplay
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents MyLabel2 As J2.myLabel
    Friend WithEvents MyLabel1 As J2.myLabel
    Friend WithEvents MyLabel3 As J2.myLabel
    Friend WithEvents spnSPNo As J2.myNumericUpDown
    Friend WithEvents txtSpecialOffer As J2.myTextBox
    Friend WithEvents txtDateFrom As J2.myDateTimePicker
    Friend WithEvents txtDateTo As J2.myDateTimePicker
    Friend WithEvents tpSpecs As J2.myTabPage
    Friend WithEvents ucSpecsCollectionEditor As J2.ucBaseCollectionEditor
End Class
