<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpen
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer
    Private mnuMain As System.Windows.Forms.MainMenu

    'Windows Form 디자이너를 사용하여 수정하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuMainUp = New System.Windows.Forms.MenuItem
        Me.mnuMainCancel = New System.Windows.Forms.MenuItem
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.mnuContext = New System.Windows.Forms.ContextMenu
        Me.mnuPopupOpen = New System.Windows.Forms.MenuItem
        Me.mnuPopupUp = New System.Windows.Forms.MenuItem
        Me.imgIcon = New System.Windows.Forms.ImageList
        Me.cmbEncoding = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tbFileName = New System.Windows.Forms.TextBox
        Me.pnlList = New System.Windows.Forms.Panel
        Me.pnlControl = New System.Windows.Forms.Panel
        Me.lbEncoding = New System.Windows.Forms.Label
        Me.lbCurPath = New System.Windows.Forms.Label
        Me.lbFileName = New System.Windows.Forms.Label
        Me.tbCurPath = New System.Windows.Forms.TextBox
        Me.pnlList.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.mnuMainUp)
        Me.mnuMain.MenuItems.Add(Me.mnuMainCancel)
        '
        'mnuMainUp
        '
        Me.mnuMainUp.Text = "위로"
        '
        'mnuMainCancel
        '
        Me.mnuMainCancel.Text = "취소"
        '
        'ListView1
        '
        Me.ListView1.Columns.Add(Me.ColumnHeader1)
        Me.ListView1.ContextMenu = Me.mnuContext
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(238, 301)
        Me.ListView1.SmallImageList = Me.imgIcon
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ColumnHeader"
        Me.ColumnHeader1.Width = 60
        '
        'mnuContext
        '
        Me.mnuContext.MenuItems.Add(Me.mnuPopupOpen)
        Me.mnuContext.MenuItems.Add(Me.mnuPopupUp)
        '
        'mnuPopupOpen
        '
        Me.mnuPopupOpen.Text = "열기"
        '
        'mnuPopupUp
        '
        Me.mnuPopupUp.Text = "위로 이동"
        '
        'imgIcon
        '
        Me.imgIcon.ImageSize = New System.Drawing.Size(16, 16)
        '
        'cmbEncoding
        '
        Me.cmbEncoding.Location = New System.Drawing.Point(78, 82)
        Me.cmbEncoding.Name = "cmbEncoding"
        Me.cmbEncoding.Size = New System.Drawing.Size(152, 23)
        Me.cmbEncoding.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(64, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(78, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "선택"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(152, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "취소"
        '
        'tbFileName
        '
        Me.tbFileName.Location = New System.Drawing.Point(78, 34)
        Me.tbFileName.Name = "tbFileName"
        Me.tbFileName.Size = New System.Drawing.Size(152, 23)
        Me.tbFileName.TabIndex = 5
        '
        'pnlList
        '
        Me.pnlList.Controls.Add(Me.ListView1)
        Me.pnlList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlList.Location = New System.Drawing.Point(0, 133)
        Me.pnlList.Name = "pnlList"
        Me.pnlList.Size = New System.Drawing.Size(238, 301)
        '
        'pnlControl
        '
        Me.pnlControl.Controls.Add(Me.lbEncoding)
        Me.pnlControl.Controls.Add(Me.lbCurPath)
        Me.pnlControl.Controls.Add(Me.lbFileName)
        Me.pnlControl.Controls.Add(Me.tbCurPath)
        Me.pnlControl.Controls.Add(Me.tbFileName)
        Me.pnlControl.Controls.Add(Me.cmbEncoding)
        Me.pnlControl.Controls.Add(Me.btnCancel)
        Me.pnlControl.Controls.Add(Me.btnOK)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(238, 108)
        '
        'lbEncoding
        '
        Me.lbEncoding.Location = New System.Drawing.Point(3, 85)
        Me.lbEncoding.Name = "lbEncoding"
        Me.lbEncoding.Size = New System.Drawing.Size(69, 20)
        Me.lbEncoding.Text = "인코딩"
        '
        'lbCurPath
        '
        Me.lbCurPath.Location = New System.Drawing.Point(3, 61)
        Me.lbCurPath.Name = "lbCurPath"
        Me.lbCurPath.Size = New System.Drawing.Size(69, 17)
        Me.lbCurPath.Text = "경로"
        '
        'lbFileName
        '
        Me.lbFileName.Location = New System.Drawing.Point(3, 37)
        Me.lbFileName.Name = "lbFileName"
        Me.lbFileName.Size = New System.Drawing.Size(69, 17)
        Me.lbFileName.Text = "파일이름"
        '
        'tbCurPath
        '
        Me.tbCurPath.BackColor = System.Drawing.SystemColors.Control
        Me.tbCurPath.Location = New System.Drawing.Point(78, 58)
        Me.tbCurPath.Name = "tbCurPath"
        Me.tbCurPath.Size = New System.Drawing.Size(152, 23)
        Me.tbCurPath.TabIndex = 6
        '
        'frmOpen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 434)
        Me.Controls.Add(Me.pnlControl)
        Me.Controls.Add(Me.pnlList)
        Me.Menu = Me.mnuMain
        Me.Name = "frmOpen"
        Me.Text = "frmOpen"
        Me.pnlList.ResumeLayout(False)
        Me.pnlControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#Region "Control 목록"
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmbEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents imgIcon As System.Windows.Forms.ImageList
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPopupOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupUp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainUp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainCancel As System.Windows.Forms.MenuItem
    Friend WithEvents tbFileName As System.Windows.Forms.TextBox
    Friend WithEvents pnlList As System.Windows.Forms.Panel
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents tbCurPath As System.Windows.Forms.TextBox
    Friend WithEvents lbEncoding As System.Windows.Forms.Label
    Friend WithEvents lbCurPath As System.Windows.Forms.Label
    Friend WithEvents lbFileName As System.Windows.Forms.Label
#End Region


End Class
