Imports System.ComponentModel
Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WADdlgBestMatch
    Inherits WAD.ui.Forms.Form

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
    Friend WithEvents btnIgnore As WAD.ui.Forms.Button
    Friend WithEvents btnCorrect As WAD.ui.Forms.Button
    Friend WithEvents lsvParameters As WAD.ui.Forms.ListView
    Friend WithEvents lcoCaption As WAD.ui.Forms.ColumnHeader
    Friend WithEvents lcoParameter As WAD.ui.Forms.ColumnHeader
    Friend WithEvents lcoQual As WAD.ui.Forms.ColumnHeader
    Friend WithEvents btnHelp As WAD.ui.Forms.Button
    Friend WithEvents btnIgnoreAll As WAD.ui.Forms.Button
    Friend WithEvents pnlBottom As WAD.ui.Forms.Panel
    Friend WithEvents pnlTop As WAD.ui.Forms.Panel
    Friend WithEvents pctTopLogo As WAD.ui.Forms.PictureBox
    Friend WithEvents txtTopName As WAD.ui.Forms.AccessibleLabel
    Friend WithEvents txtTopDescription As WAD.ui.Forms.AccessibleLabel
    Friend WithEvents pnlObjectInfo As WAD.ui.Forms.Panel
    Friend WithEvents txtObjectInfo As WAD.ui.Forms.AccessibleLabel
    Friend WithEvents txtObjectLongText As WAD.ui.Forms.AccessibleLabel
    Friend WithEvents pctObjectLogo As WAD.ui.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ResourceManager = New ResourceManager(GetType(WADdlgBestMatch))
        Me.btnIgnore = New WAD.ui.Forms.Button()
        Me.btnCorrect = New WAD.ui.Forms.Button()
        Me.lsvParameters = New WAD.ui.Forms.ListView()
        Me.lcoParameter = New WAD.ui.Forms.ColumnHeader()
        Me.lcoCaption = New WAD.ui.Forms.ColumnHeader()
        Me.lcoQual = New WAD.ui.Forms.ColumnHeader()
        Me.btnHelp = New WAD.ui.Forms.Button()
        Me.btnIgnoreAll = New WAD.ui.Forms.Button()
        Me.pnlBottom = New WAD.ui.Forms.Panel()
        Me.pnlTop = New WAD.ui.Forms.Panel()
        Me.pctTopLogo = New WAD.ui.Forms.PictureBox()
        Me.txtTopName = New WAD.ui.Forms.AccessibleLabel()
        Me.txtTopDescription = New WAD.ui.Forms.AccessibleLabel()
        Me.pnlObjectInfo = New WAD.ui.Forms.Panel()
        Me.txtObjectInfo = New WAD.ui.Forms.AccessibleLabel()
        Me.txtObjectLongText = New WAD.ui.Forms.AccessibleLabel()
        Me.pctObjectLogo = New WAD.ui.Forms.PictureBox()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlObjectInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnIgnore
        '
        Me.btnIgnore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIgnore.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2000
        Me.btnIgnore.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnIgnore.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnIgnore.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnIgnore.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnIgnore.Location = New System.Drawing.Point(491, 10)
        Me.btnIgnore.Name = "btnIgnore"
        Me.btnIgnore.Size = New System.Drawing.Size(90, 22)
        Me.btnIgnore.TabIndex = 1
        Me.btnIgnore.Text = "Ignore"
        Me.btnIgnore.UseVisualStyle = False
        '
        'btnCorrect
        '
        Me.btnCorrect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCorrect.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2000
        Me.btnCorrect.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCorrect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCorrect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCorrect.Location = New System.Drawing.Point(591, 10)
        Me.btnCorrect.Name = "btnCorrect"
        Me.btnCorrect.Size = New System.Drawing.Size(90, 22)
        Me.btnCorrect.TabIndex = 2
        Me.btnCorrect.Text = "Correct"
        Me.btnCorrect.UseVisualStyle = False
        '
        'lsvParameters
        '
        Me.lsvParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lsvParameters.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsvParameters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lcoParameter, Me.lcoCaption, Me.lcoQual})
        Me.lsvParameters.FullRowSelect = True
        Me.lsvParameters.HideSelection = False
        Me.lsvParameters.Location = New System.Drawing.Point(10, 70)
        Me.lsvParameters.MultiSelect = False
        Me.lsvParameters.Name = "lsvParameters"
        Me.lsvParameters.Size = New System.Drawing.Size(672, 370)
        Me.lsvParameters.TabIndex = 5
        Me.lsvParameters.View = System.Windows.Forms.View.Details
        '
        'lcoParameter
        '
        Me.lcoParameter.Text = "Parameter"
        Me.lcoParameter.Width = 252
        '
        'lcoCaption
        '
        Me.lcoCaption.Text = "Caption"
        Me.lcoCaption.Width = 380
        '
        'lcoQual
        '
        Me.lcoQual.Text = "Qual"
        Me.lcoQual.Width = 40
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2000
        Me.btnHelp.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnHelp.Enabled = False
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.Location = New System.Drawing.Point(11, 10)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(90, 22)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyle = False
        Me.btnHelp.Visible = False
        '
        'btnIgnoreAll
        '
        Me.btnIgnoreAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIgnoreAll.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2000
        Me.btnIgnoreAll.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnIgnoreAll.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnIgnoreAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnIgnoreAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnIgnoreAll.Location = New System.Drawing.Point(391, 10)
        Me.btnIgnoreAll.Name = "btnIgnoreAll"
        Me.btnIgnoreAll.Size = New System.Drawing.Size(90, 22)
        Me.btnIgnoreAll.TabIndex = 1
        Me.btnIgnoreAll.Text = "Ignore All"
        Me.btnIgnoreAll.UseVisualStyle = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.btnIgnore)
        Me.pnlBottom.Controls.Add(Me.btnIgnoreAll)
        Me.pnlBottom.Controls.Add(Me.btnCorrect)
        Me.pnlBottom.Controls.Add(Me.btnHelp)
        Me.pnlBottom.Location = New System.Drawing.Point(-1, 529)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(694, 44)
        Me.pnlBottom.TabIndex = 7
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.pctTopLogo)
        Me.pnlTop.Controls.Add(Me.txtTopName)
        Me.pnlTop.Controls.Add(Me.txtTopDescription)
        Me.pnlTop.Location = New System.Drawing.Point(-1, -1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(694, 60)
        Me.pnlTop.TabIndex = 0
        '
        'pctTopLogo
        '
        Me.pctTopLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctTopLogo.BackColor = System.Drawing.SystemColors.Window
        Me.pctTopLogo.Image = CType(resources.GetObject("pctTopLogo.Image"), System.Drawing.Image)
        Me.pctTopLogo.Location = New System.Drawing.Point(641, 14)
        Me.pctTopLogo.Name = "pctTopLogo"
        Me.pctTopLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctTopLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTopLogo.TabIndex = 0
        Me.pctTopLogo.TabStop = False
        '
        'txtTopName
        '
        Me.txtTopName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopName.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopName.Location = New System.Drawing.Point(22, 8)
        Me.txtTopName.Name = "txtTopName"
        Me.txtTopName.Size = New System.Drawing.Size(586, 20)
        Me.txtTopName.TabIndex = 1
        Me.txtTopName.TabStop = True
        Me.txtTopName.Text = "Unrecognized Term 'XYZ'"
        '
        'txtTopDescription
        '
        Me.txtTopDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtTopDescription.Location = New System.Drawing.Point(38, 28)
        Me.txtTopDescription.Name = "txtTopDescription"
        Me.txtTopDescription.Size = New System.Drawing.Size(569, 30)
        Me.txtTopDescription.TabIndex = 2
        Me.txtTopDescription.TabStop = True
        Me.txtTopDescription.Text = "Choose from the list or press Ignore"
        '
        'pnlObjectInfo
        '
        Me.pnlObjectInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlObjectInfo.BackColor = System.Drawing.SystemColors.Window
        Me.pnlObjectInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlObjectInfo.Controls.Add(Me.txtObjectInfo)
        Me.pnlObjectInfo.Controls.Add(Me.txtObjectLongText)
        Me.pnlObjectInfo.Controls.Add(Me.pctObjectLogo)
        Me.pnlObjectInfo.Location = New System.Drawing.Point(10, 450)
        Me.pnlObjectInfo.Name = "pnlObjectInfo"
        Me.pnlObjectInfo.Size = New System.Drawing.Size(672, 70)
        Me.pnlObjectInfo.TabIndex = 10
        '
        'txtObjectInfo
        '
        Me.txtObjectInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObjectInfo.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectInfo.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtObjectInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObjectInfo.Location = New System.Drawing.Point(50, 10)
        Me.txtObjectInfo.Name = "txtObjectInfo"
        Me.txtObjectInfo.Size = New System.Drawing.Size(610, 20)
        Me.txtObjectInfo.TabIndex = 11
        Me.txtObjectInfo.TabStop = True
        Me.txtObjectInfo.Text = "Object Description (gy h)"
        '
        'txtObjectLongText
        '
        Me.txtObjectLongText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObjectLongText.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectLongText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtObjectLongText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObjectLongText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtObjectLongText.Location = New System.Drawing.Point(60, 30)
        Me.txtObjectLongText.Name = "txtObjectLongText"
        Me.txtObjectLongText.Size = New System.Drawing.Size(600, 34)
        Me.txtObjectLongText.TabIndex = 12
        Me.txtObjectLongText.TabStop = True
        Me.txtObjectLongText.Text = "Object Long Text ... Object Long Text ... Object Long Text ... Object Long Text ." &
    ".. Object Long Text ... Object Long Text ... Object Long Text ... Object Long Te" &
    "xt ... "
        '
        'pctObjectLogo
        '
        Me.pctObjectLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctObjectLogo.BackColor = System.Drawing.SystemColors.Window
        Me.pctObjectLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pctObjectLogo.Location = New System.Drawing.Point(10, 10)
        Me.pctObjectLogo.Name = "pctObjectLogo"
        Me.pctObjectLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctObjectLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctObjectLogo.TabIndex = 0
        Me.pctObjectLogo.TabStop = False
        '
        'WADdlgBestMatch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(692, 571)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.lsvParameters)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlObjectInfo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WADdlgBestMatch"
        Me.Text = "BI Term Correction Assistant"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlObjectInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
