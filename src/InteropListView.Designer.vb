<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropListView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropListView))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvBuffer = New ListViewScroll()
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader29 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader30 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader31 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader32 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader33 = New System.Windows.Forms.ColumnHeader()
        Me.ANSISubtitleBuffer = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader36 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader37 = New System.Windows.Forms.ColumnHeader()
        Me.lv = New ListViewScroll()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader()
        Me.ANSISubtitleText = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader34 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader35 = New System.Windows.Forms.ColumnHeader()
        Me.RS = New System.Windows.Forms.ColumnHeader()
        Me.lv2 = New ListViewScroll()
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader()
        Me.ANSISubtitleText2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader38 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader39 = New System.Windows.Forms.ColumnHeader()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.labelSubsSelected = New System.Windows.Forms.Label()
        Me.TD = New System.Windows.Forms.ColumnHeader()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.DarkGray
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvBuffer)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lv)
        Me.SplitContainer1.Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lv2)
        Me.SplitContainer1.Panel2Collapsed = True
        Me.SplitContainer1.Size = New System.Drawing.Size(737, 466)
        Me.SplitContainer1.SplitterDistance = 282
        Me.SplitContainer1.TabIndex = 3
        '
        'lvBuffer
        '
        Me.lvBuffer.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lvBuffer.AllowColumnReorder = True
        Me.lvBuffer.AllowDrop = True
        Me.lvBuffer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29, Me.ColumnHeader30, Me.ColumnHeader31, Me.ColumnHeader32, Me.ColumnHeader33, Me.ANSISubtitleBuffer, Me.ColumnHeader36, Me.ColumnHeader37})
        Me.lvBuffer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvBuffer.ForeColor = System.Drawing.Color.Black
        Me.lvBuffer.FullRowSelect = True
        Me.lvBuffer.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvBuffer.HideSelection = False
        Me.lvBuffer.LabelWrap = False
        Me.lvBuffer.Location = New System.Drawing.Point(413, 190)
        Me.lvBuffer.Name = "lvBuffer"
        Me.lvBuffer.ShowGroups = False
        Me.lvBuffer.Size = New System.Drawing.Size(307, 241)
        Me.lvBuffer.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvBuffer.TabIndex = 7
        Me.lvBuffer.TabStop = False
        Me.lvBuffer.TileSize = New System.Drawing.Size(400, 75)
        Me.lvBuffer.UseCompatibleStateImageBehavior = False
        Me.lvBuffer.View = System.Windows.Forms.View.Details
        Me.lvBuffer.Visible = False
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Tag = "1"
        Me.ColumnHeader23.Text = "Nr"
        Me.ColumnHeader23.Width = 40
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Tag = "2"
        Me.ColumnHeader24.Text = "Subtitle"
        Me.ColumnHeader24.Width = 200
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Tag = "3"
        Me.ColumnHeader25.Text = "Cues"
        Me.ColumnHeader25.Width = 150
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Tag = "4"
        Me.ColumnHeader26.Text = "Align"
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Tag = "5"
        Me.ColumnHeader27.Text = "Italics"
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Tag = "6"
        Me.ColumnHeader28.Text = "Outline"
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Tag = "7"
        Me.ColumnHeader29.Text = "Row"
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.DisplayIndex = 13
        Me.ColumnHeader30.Tag = "8"
        Me.ColumnHeader30.Text = "Comments"
        Me.ColumnHeader30.Width = 100
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.DisplayIndex = 7
        Me.ColumnHeader31.Tag = "9"
        Me.ColumnHeader31.Text = "XAlign"
        Me.ColumnHeader31.Width = 50
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.DisplayIndex = 8
        Me.ColumnHeader32.Tag = "10"
        Me.ColumnHeader32.Text = "Colours"
        Me.ColumnHeader32.Width = 50
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.DisplayIndex = 9
        Me.ColumnHeader33.Tag = "11"
        Me.ColumnHeader33.Text = "Offset Data"
        Me.ColumnHeader33.Width = 50
        '
        'ANSISubtitleBuffer
        '
        Me.ANSISubtitleBuffer.DisplayIndex = 10
        Me.ANSISubtitleBuffer.Width = 10
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.DisplayIndex = 11
        Me.ColumnHeader36.Text = "FN"
        '
        'ColumnHeader37
        '
        Me.ColumnHeader37.DisplayIndex = 12
        Me.ColumnHeader37.Text = "One Line"
        '
        'lv
        '
        Me.lv.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lv.AllowColumnReorder = True
        Me.lv.AllowDrop = True
        Me.lv.BackColor = System.Drawing.SystemColors.Window
        Me.lv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ANSISubtitleText, Me.ColumnHeader34, Me.ColumnHeader35, Me.RS, Me.TD})
        Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lv.ForeColor = System.Drawing.Color.Black
        Me.lv.FullRowSelect = True
        Me.lv.HideSelection = False
        Me.lv.LabelWrap = False
        Me.lv.Location = New System.Drawing.Point(0, 0)
        Me.lv.Margin = New System.Windows.Forms.Padding(0)
        Me.lv.Name = "lv"
        Me.lv.ShowGroups = False
        Me.lv.Size = New System.Drawing.Size(737, 466)
        Me.lv.TabIndex = 0
        Me.lv.TileSize = New System.Drawing.Size(400, 50)
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        AddHandler Me.lv.SelectedIndexChanged, AddressOf Me.lv_SelectedIndexChanged_1
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Tag = "1"
        Me.ColumnHeader1.Text = "No."
        Me.ColumnHeader1.Width = 40
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Tag = "2"
        Me.ColumnHeader2.Text = "Subtitle"
        Me.ColumnHeader2.Width = 340
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Tag = "3"
        Me.ColumnHeader3.Text = "Cues"
        Me.ColumnHeader3.Width = 270
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Tag = "4"
        Me.ColumnHeader4.Text = "Align"
        Me.ColumnHeader4.Width = 70
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Tag = "5"
        Me.ColumnHeader5.Text = "Italics"
        Me.ColumnHeader5.Width = 70
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Tag = "6"
        Me.ColumnHeader6.Text = "Outline"
        Me.ColumnHeader6.Width = 70
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Tag = "7"
        Me.ColumnHeader7.Text = "Row"
        Me.ColumnHeader7.Width = 70
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.DisplayIndex = 14
        Me.ColumnHeader8.Tag = "8"
        Me.ColumnHeader8.Text = "Comments"
        Me.ColumnHeader8.Width = 150
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.DisplayIndex = 7
        Me.ColumnHeader9.Tag = "9"
        Me.ColumnHeader9.Text = ""
        Me.ColumnHeader9.Width = 20
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.DisplayIndex = 8
        Me.ColumnHeader10.Tag = "10"
        Me.ColumnHeader10.Text = ""
        Me.ColumnHeader10.Width = 0
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.DisplayIndex = 9
        Me.ColumnHeader11.Tag = "11"
        Me.ColumnHeader11.Text = ""
        Me.ColumnHeader11.Width = 0
        '
        'ANSISubtitleText
        '
        Me.ANSISubtitleText.DisplayIndex = 10
        Me.ANSISubtitleText.Text = ""
        Me.ANSISubtitleText.Width = 0
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.DisplayIndex = 11
        Me.ColumnHeader34.Tag = "13"
        Me.ColumnHeader34.Text = "FN"
        Me.ColumnHeader34.Width = 40
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.DisplayIndex = 12
        Me.ColumnHeader35.Tag = "14"
        Me.ColumnHeader35.Text = "One-Liner"
        Me.ColumnHeader35.Width = 40
        '
        'RS
        '
        Me.RS.DisplayIndex = 13
        Me.RS.Text = "RS"
        '
        'lv2
        '
        Me.lv2.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lv2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lv2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader21, Me.ColumnHeader22, Me.ANSISubtitleText2, Me.ColumnHeader38, Me.ColumnHeader39})
        Me.lv2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lv2.ForeColor = System.Drawing.Color.Black
        Me.lv2.FullRowSelect = True
        Me.lv2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lv2.HideSelection = False
        Me.lv2.LabelWrap = False
        Me.lv2.Location = New System.Drawing.Point(0, 0)
        Me.lv2.Name = "lv2"
        Me.lv2.ShowGroups = False
        Me.lv2.Size = New System.Drawing.Size(150, 46)
        Me.lv2.TabIndex = 1
        Me.lv2.TabStop = False
        Me.lv2.TileSize = New System.Drawing.Size(400, 50)
        Me.lv2.UseCompatibleStateImageBehavior = False
        Me.lv2.View = System.Windows.Forms.View.List
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Tag = "1"
        Me.ColumnHeader12.Text = "Nr"
        Me.ColumnHeader12.Width = 40
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Tag = "2"
        Me.ColumnHeader13.Text = "Subtitle"
        Me.ColumnHeader13.Width = 340
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Tag = "3"
        Me.ColumnHeader14.Text = "Cues"
        Me.ColumnHeader14.Width = 210
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Tag = "4"
        Me.ColumnHeader15.Text = "Align"
        Me.ColumnHeader15.Width = 70
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Tag = "5"
        Me.ColumnHeader16.Text = "Italics"
        Me.ColumnHeader16.Width = 70
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Tag = "6"
        Me.ColumnHeader17.Text = "Outline"
        Me.ColumnHeader17.Width = 70
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Tag = "7"
        Me.ColumnHeader18.Text = "Row"
        Me.ColumnHeader18.Width = 70
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.DisplayIndex = 13
        Me.ColumnHeader19.Tag = "8"
        Me.ColumnHeader19.Text = "Comments"
        Me.ColumnHeader19.Width = 150
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.DisplayIndex = 7
        Me.ColumnHeader20.Tag = "9"
        Me.ColumnHeader20.Text = "XAlign"
        Me.ColumnHeader20.Width = 0
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.DisplayIndex = 8
        Me.ColumnHeader21.Tag = "10"
        Me.ColumnHeader21.Text = "Colours"
        Me.ColumnHeader21.Width = 0
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.DisplayIndex = 9
        Me.ColumnHeader22.Tag = "11"
        Me.ColumnHeader22.Text = "Offset Data"
        Me.ColumnHeader22.Width = 0
        '
        'ANSISubtitleText2
        '
        Me.ANSISubtitleText2.Width = 0
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.DisplayIndex = 10
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.DisplayIndex = 12
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(583, 2)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(661, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.labelSubsSelected)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 466)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(737, 25)
        Me.Panel1.TabIndex = 6
        '
        'labelSubsSelected
        '
        Me.labelSubsSelected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labelSubsSelected.AutoSize = True
        Me.labelSubsSelected.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labelSubsSelected.Location = New System.Drawing.Point(7, 8)
        Me.labelSubsSelected.Name = "labelSubsSelected"
        Me.labelSubsSelected.Size = New System.Drawing.Size(0, 13)
        Me.labelSubsSelected.TabIndex = 4
        '
        'TD
        '
        Me.TD.Text = "Direction"
        '
        'InteropListView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "InteropListView"
        Me.Size = New System.Drawing.Size(737, 491)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lv As ListViewScroll
    Friend WithEvents lv2 As ListViewScroll
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lvBuffer As ListViewScroll
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ANSISubtitleText As System.Windows.Forms.ColumnHeader
    Friend WithEvents ANSISubtitleText2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ANSISubtitleBuffer As System.Windows.Forms.ColumnHeader
    Friend WithEvents labelSubsSelected As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader34 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader35 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader36 As ColumnHeader
    Friend WithEvents ColumnHeader37 As ColumnHeader
    Friend WithEvents ColumnHeader38 As ColumnHeader
    Friend WithEvents ColumnHeader39 As ColumnHeader
    Friend WithEvents RS As ColumnHeader
    Friend WithEvents TD As ColumnHeader
End Class
