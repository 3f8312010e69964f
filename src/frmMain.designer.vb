<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer
    Private mnuMain As System.Windows.Forms.MainMenu

    'NOTE: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    'Windows Form 디자이너를 사용하여 수정하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuFileNew = New System.Windows.Forms.MenuItem
        Me.mnuFileOpen = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuFileSave = New System.Windows.Forms.MenuItem
        Me.mnuFileSaveas = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuQuit = New System.Windows.Forms.MenuItem
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuWordwarp = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuToolDest = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuToolEncoding = New System.Windows.Forms.MenuItem
        Me.mnuToolFont = New System.Windows.Forms.MenuItem
        Me.mnuToolTrans = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuToolSearch = New System.Windows.Forms.MenuItem
        Me.mnuToolReplace = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.mnuTranslate = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.mnuClose = New System.Windows.Forms.MenuItem
        Me.mnuCloseAll = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.pnlSrc = New System.Windows.Forms.Panel
        Me.tbSrc = New System.Windows.Forms.TextBox
        Me.mnuPopup = New System.Windows.Forms.ContextMenu
        Me.mnuPopupTrans = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuPopupUndo = New System.Windows.Forms.MenuItem
        Me.mnuPopupSelectAll = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuPopupCut = New System.Windows.Forms.MenuItem
        Me.mnuPopupCopy = New System.Windows.Forms.MenuItem
        Me.mnuPopupPaste = New System.Windows.Forms.MenuItem
        Me.pnlDest = New System.Windows.Forms.Panel
        Me.tbDest = New System.Windows.Forms.TextBox
        Me.pnlFontOption = New System.Windows.Forms.Panel
        Me.picBold = New System.Windows.Forms.PictureBox
        Me.cmbFontSize = New System.Windows.Forms.ComboBox
        Me.cmbFont = New System.Windows.Forms.ComboBox
        Me.picBackFont = New System.Windows.Forms.PictureBox
        Me.pnlTransOption = New System.Windows.Forms.Panel
        Me.cmbDest = New System.Windows.Forms.ComboBox
        Me.cmbSrc = New System.Windows.Forms.ComboBox
        Me.cmbEngine = New System.Windows.Forms.ComboBox
        Me.picBackTrans = New System.Windows.Forms.PictureBox
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.picWord = New System.Windows.Forms.PictureBox
        Me.picCase = New System.Windows.Forms.PictureBox
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.picPrev = New System.Windows.Forms.PictureBox
        Me.tbSearch = New System.Windows.Forms.TextBox
        Me.picBackSearch = New System.Windows.Forms.PictureBox
        Me.pnlReplace = New System.Windows.Forms.Panel
        Me.picReplaceAll = New System.Windows.Forms.PictureBox
        Me.picReplace = New System.Windows.Forms.PictureBox
        Me.tbReplace = New System.Windows.Forms.TextBox
        Me.picBackReplace = New System.Windows.Forms.PictureBox
        Me.pnlSIP = New System.Windows.Forms.Panel
        Me.imgIcon = New System.Windows.Forms.ImageList
        Me.toolMain = New System.Windows.Forms.ToolBar
        Me.toolSep1 = New System.Windows.Forms.ToolBarButton
        Me.toolNew = New System.Windows.Forms.ToolBarButton
        Me.toolOpen = New System.Windows.Forms.ToolBarButton
        Me.toolSave = New System.Windows.Forms.ToolBarButton
        Me.toolSep2 = New System.Windows.Forms.ToolBarButton
        Me.toolTrans = New System.Windows.Forms.ToolBarButton
        Me.toolSep3 = New System.Windows.Forms.ToolBarButton
        Me.toolCut = New System.Windows.Forms.ToolBarButton
        Me.toolCopy = New System.Windows.Forms.ToolBarButton
        Me.toolPaste = New System.Windows.Forms.ToolBarButton
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlEncoding = New System.Windows.Forms.Panel
        Me.btnEncClose = New System.Windows.Forms.Button
        Me.btnEncApply = New System.Windows.Forms.Button
        Me.cmbEncoding = New System.Windows.Forms.ComboBox
        Me.picBackEncoding = New System.Windows.Forms.PictureBox
        Me.pnlSrc.SuspendLayout()
        Me.pnlDest.SuspendLayout()
        Me.pnlFontOption.SuspendLayout()
        Me.pnlTransOption.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlReplace.SuspendLayout()
        Me.pnlEncoding.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.MenuItem1)
        Me.mnuMain.MenuItems.Add(Me.mnuView)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.mnuFileNew)
        Me.MenuItem1.MenuItems.Add(Me.mnuFileOpen)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.mnuFileSave)
        Me.MenuItem1.MenuItems.Add(Me.mnuFileSaveas)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem1.MenuItems.Add(Me.mnuOptions)
        Me.MenuItem1.MenuItems.Add(Me.mnuAbout)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem1.MenuItems.Add(Me.mnuQuit)
        Me.MenuItem1.Text = "파일"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Text = "신규(&N)"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Text = "열기(&O)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "-"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Text = "저장(&S)"
        '
        'mnuFileSaveas
        '
        Me.mnuFileSaveas.Text = "다른이름으로 저장(&A)"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "-"
        '
        'mnuOptions
        '
        Me.mnuOptions.Text = "환경설정(&P)"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "정보(&A)"
        '
        'MenuItem11
        '
        Me.MenuItem11.Text = "-"
        '
        'mnuQuit
        '
        Me.mnuQuit.Text = "종료(&Q)"
        '
        'mnuView
        '
        Me.mnuView.MenuItems.Add(Me.mnuWordwarp)
        Me.mnuView.MenuItems.Add(Me.MenuItem19)
        Me.mnuView.MenuItems.Add(Me.MenuItem24)
        Me.mnuView.MenuItems.Add(Me.mnuTranslate)
        Me.mnuView.MenuItems.Add(Me.MenuItem29)
        Me.mnuView.MenuItems.Add(Me.mnuClose)
        Me.mnuView.MenuItems.Add(Me.mnuCloseAll)
        Me.mnuView.MenuItems.Add(Me.MenuItem27)
        Me.mnuView.Text = "도구"
        '
        'mnuWordwarp
        '
        Me.mnuWordwarp.Text = "자동 줄바꿈(&W)"
        '
        'MenuItem19
        '
        Me.MenuItem19.MenuItems.Add(Me.mnuToolDest)
        Me.MenuItem19.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem19.MenuItems.Add(Me.mnuToolEncoding)
        Me.MenuItem19.MenuItems.Add(Me.mnuToolFont)
        Me.MenuItem19.MenuItems.Add(Me.mnuToolTrans)
        Me.MenuItem19.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem19.MenuItems.Add(Me.mnuToolSearch)
        Me.MenuItem19.MenuItems.Add(Me.mnuToolReplace)
        Me.MenuItem19.Text = "도구모음(&D)"
        '
        'mnuToolDest
        '
        Me.mnuToolDest.Text = "번역결과창(&D)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "-"
        '
        'mnuToolEncoding
        '
        Me.mnuToolEncoding.Text = "인코딩 설정(&E)"
        '
        'mnuToolFont
        '
        Me.mnuToolFont.Text = "폰트 설정(&F)"
        '
        'mnuToolTrans
        '
        Me.mnuToolTrans.Text = "번역 설정(&T)"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "-"
        '
        'mnuToolSearch
        '
        Me.mnuToolSearch.Text = "찾기(&F)"
        '
        'mnuToolReplace
        '
        Me.mnuToolReplace.Text = "바꾸기(&R)"
        '
        'MenuItem24
        '
        Me.MenuItem24.Text = "-"
        '
        'mnuTranslate
        '
        Me.mnuTranslate.Text = "번역(&T)"
        '
        'MenuItem29
        '
        Me.MenuItem29.Text = "-"
        '
        'mnuClose
        '
        Me.mnuClose.Text = "닫기(&C)"
        '
        'mnuCloseAll
        '
        Me.mnuCloseAll.Text = "모두 닫기((&E)"
        '
        'MenuItem27
        '
        Me.MenuItem27.Text = "-"
        '
        'pnlSrc
        '
        Me.pnlSrc.Controls.Add(Me.tbSrc)
        Me.pnlSrc.Location = New System.Drawing.Point(22, 38)
        Me.pnlSrc.Name = "pnlSrc"
        Me.pnlSrc.Size = New System.Drawing.Size(157, 101)
        '
        'tbSrc
        '
        Me.tbSrc.ContextMenu = Me.mnuPopup
        Me.tbSrc.Location = New System.Drawing.Point(11, 15)
        Me.tbSrc.Multiline = True
        Me.tbSrc.Name = "tbSrc"
        Me.tbSrc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbSrc.Size = New System.Drawing.Size(121, 71)
        Me.tbSrc.TabIndex = 0
        '
        'mnuPopup
        '
        Me.mnuPopup.MenuItems.Add(Me.mnuPopupTrans)
        Me.mnuPopup.MenuItems.Add(Me.MenuItem4)
        Me.mnuPopup.MenuItems.Add(Me.mnuPopupUndo)
        Me.mnuPopup.MenuItems.Add(Me.mnuPopupSelectAll)
        Me.mnuPopup.MenuItems.Add(Me.MenuItem5)
        Me.mnuPopup.MenuItems.Add(Me.mnuPopupCut)
        Me.mnuPopup.MenuItems.Add(Me.mnuPopupCopy)
        Me.mnuPopup.MenuItems.Add(Me.mnuPopupPaste)
        '
        'mnuPopupTrans
        '
        Me.mnuPopupTrans.Text = "번역"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "-"
        '
        'mnuPopupUndo
        '
        Me.mnuPopupUndo.Text = "작업취소"
        '
        'mnuPopupSelectAll
        '
        Me.mnuPopupSelectAll.Text = "모두선택"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "-"
        '
        'mnuPopupCut
        '
        Me.mnuPopupCut.Text = "잘라내기"
        '
        'mnuPopupCopy
        '
        Me.mnuPopupCopy.Text = "복사"
        '
        'mnuPopupPaste
        '
        Me.mnuPopupPaste.Text = "붙여넣기"
        '
        'pnlDest
        '
        Me.pnlDest.Controls.Add(Me.tbDest)
        Me.pnlDest.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDest.Location = New System.Drawing.Point(0, 203)
        Me.pnlDest.Name = "pnlDest"
        Me.pnlDest.Size = New System.Drawing.Size(305, 97)
        '
        'tbDest
        '
        Me.tbDest.ContextMenu = Me.mnuPopup
        Me.tbDest.Location = New System.Drawing.Point(22, 13)
        Me.tbDest.Multiline = True
        Me.tbDest.Name = "tbDest"
        Me.tbDest.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbDest.Size = New System.Drawing.Size(161, 69)
        Me.tbDest.TabIndex = 0
        '
        'pnlFontOption
        '
        Me.pnlFontOption.Controls.Add(Me.picBold)
        Me.pnlFontOption.Controls.Add(Me.cmbFontSize)
        Me.pnlFontOption.Controls.Add(Me.cmbFont)
        Me.pnlFontOption.Controls.Add(Me.picBackFont)
        Me.pnlFontOption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFontOption.Enabled = False
        Me.pnlFontOption.Location = New System.Drawing.Point(0, 330)
        Me.pnlFontOption.Name = "pnlFontOption"
        Me.pnlFontOption.Size = New System.Drawing.Size(305, 36)
        Me.pnlFontOption.Visible = False
        '
        'picBold
        '
        Me.picBold.Location = New System.Drawing.Point(216, 7)
        Me.picBold.Name = "picBold"
        Me.picBold.Size = New System.Drawing.Size(26, 21)
        '
        'cmbFontSize
        '
        Me.cmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbFontSize.Location = New System.Drawing.Point(97, 11)
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.Size = New System.Drawing.Size(59, 23)
        Me.cmbFontSize.TabIndex = 2
        '
        'cmbFont
        '
        Me.cmbFont.Location = New System.Drawing.Point(5, 6)
        Me.cmbFont.Name = "cmbFont"
        Me.cmbFont.Size = New System.Drawing.Size(79, 23)
        Me.cmbFont.TabIndex = 1
        '
        'picBackFont
        '
        Me.picBackFont.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picBackFont.Image = CType(resources.GetObject("picBackFont.Image"), System.Drawing.Image)
        Me.picBackFont.Location = New System.Drawing.Point(0, 0)
        Me.picBackFont.Name = "picBackFont"
        Me.picBackFont.Size = New System.Drawing.Size(305, 36)
        '
        'pnlTransOption
        '
        Me.pnlTransOption.Controls.Add(Me.cmbDest)
        Me.pnlTransOption.Controls.Add(Me.cmbSrc)
        Me.pnlTransOption.Controls.Add(Me.cmbEngine)
        Me.pnlTransOption.Controls.Add(Me.picBackTrans)
        Me.pnlTransOption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTransOption.Enabled = False
        Me.pnlTransOption.Location = New System.Drawing.Point(0, 366)
        Me.pnlTransOption.Name = "pnlTransOption"
        Me.pnlTransOption.Size = New System.Drawing.Size(305, 37)
        Me.pnlTransOption.Visible = False
        '
        'cmbDest
        '
        Me.cmbDest.Location = New System.Drawing.Point(148, 12)
        Me.cmbDest.Name = "cmbDest"
        Me.cmbDest.Size = New System.Drawing.Size(28, 23)
        Me.cmbDest.TabIndex = 3
        '
        'cmbSrc
        '
        Me.cmbSrc.Location = New System.Drawing.Point(70, 6)
        Me.cmbSrc.Name = "cmbSrc"
        Me.cmbSrc.Size = New System.Drawing.Size(48, 23)
        Me.cmbSrc.TabIndex = 2
        '
        'cmbEngine
        '
        Me.cmbEngine.Location = New System.Drawing.Point(8, 12)
        Me.cmbEngine.Name = "cmbEngine"
        Me.cmbEngine.Size = New System.Drawing.Size(45, 23)
        Me.cmbEngine.TabIndex = 1
        '
        'picBackTrans
        '
        Me.picBackTrans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picBackTrans.Image = CType(resources.GetObject("picBackTrans.Image"), System.Drawing.Image)
        Me.picBackTrans.Location = New System.Drawing.Point(0, 0)
        Me.picBackTrans.Name = "picBackTrans"
        Me.picBackTrans.Size = New System.Drawing.Size(305, 37)
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.picWord)
        Me.pnlSearch.Controls.Add(Me.picCase)
        Me.pnlSearch.Controls.Add(Me.picNext)
        Me.pnlSearch.Controls.Add(Me.picPrev)
        Me.pnlSearch.Controls.Add(Me.tbSearch)
        Me.pnlSearch.Controls.Add(Me.picBackSearch)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSearch.Enabled = False
        Me.pnlSearch.Location = New System.Drawing.Point(0, 403)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(305, 33)
        Me.pnlSearch.Visible = False
        '
        'picWord
        '
        Me.picWord.Location = New System.Drawing.Point(272, 8)
        Me.picWord.Name = "picWord"
        Me.picWord.Size = New System.Drawing.Size(21, 17)
        '
        'picCase
        '
        Me.picCase.Location = New System.Drawing.Point(237, 7)
        Me.picCase.Name = "picCase"
        Me.picCase.Size = New System.Drawing.Size(26, 17)
        '
        'picNext
        '
        Me.picNext.Location = New System.Drawing.Point(130, 7)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(25, 18)
        '
        'picPrev
        '
        Me.picPrev.Location = New System.Drawing.Point(3, 4)
        Me.picPrev.Name = "picPrev"
        Me.picPrev.Size = New System.Drawing.Size(27, 24)
        '
        'tbSearch
        '
        Me.tbSearch.ContextMenu = Me.mnuPopup
        Me.tbSearch.Location = New System.Drawing.Point(33, 3)
        Me.tbSearch.Name = "tbSearch"
        Me.tbSearch.Size = New System.Drawing.Size(90, 23)
        Me.tbSearch.TabIndex = 2
        '
        'picBackSearch
        '
        Me.picBackSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picBackSearch.Image = CType(resources.GetObject("picBackSearch.Image"), System.Drawing.Image)
        Me.picBackSearch.Location = New System.Drawing.Point(0, 0)
        Me.picBackSearch.Name = "picBackSearch"
        Me.picBackSearch.Size = New System.Drawing.Size(305, 33)
        '
        'pnlReplace
        '
        Me.pnlReplace.Controls.Add(Me.picReplaceAll)
        Me.pnlReplace.Controls.Add(Me.picReplace)
        Me.pnlReplace.Controls.Add(Me.tbReplace)
        Me.pnlReplace.Controls.Add(Me.picBackReplace)
        Me.pnlReplace.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlReplace.Enabled = False
        Me.pnlReplace.Location = New System.Drawing.Point(0, 436)
        Me.pnlReplace.Name = "pnlReplace"
        Me.pnlReplace.Size = New System.Drawing.Size(305, 30)
        Me.pnlReplace.Visible = False
        '
        'picReplaceAll
        '
        Me.picReplaceAll.Location = New System.Drawing.Point(274, 8)
        Me.picReplaceAll.Name = "picReplaceAll"
        Me.picReplaceAll.Size = New System.Drawing.Size(18, 17)
        '
        'picReplace
        '
        Me.picReplace.Location = New System.Drawing.Point(230, 8)
        Me.picReplace.Name = "picReplace"
        Me.picReplace.Size = New System.Drawing.Size(32, 18)
        '
        'tbReplace
        '
        Me.tbReplace.ContextMenu = Me.mnuPopup
        Me.tbReplace.Location = New System.Drawing.Point(8, 4)
        Me.tbReplace.Name = "tbReplace"
        Me.tbReplace.Size = New System.Drawing.Size(162, 23)
        Me.tbReplace.TabIndex = 1
        '
        'picBackReplace
        '
        Me.picBackReplace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picBackReplace.Image = CType(resources.GetObject("picBackReplace.Image"), System.Drawing.Image)
        Me.picBackReplace.Location = New System.Drawing.Point(0, 0)
        Me.picBackReplace.Name = "picBackReplace"
        Me.picBackReplace.Size = New System.Drawing.Size(305, 30)
        '
        'pnlSIP
        '
        Me.pnlSIP.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSIP.Enabled = False
        Me.pnlSIP.Location = New System.Drawing.Point(0, 466)
        Me.pnlSIP.Name = "pnlSIP"
        Me.pnlSIP.Size = New System.Drawing.Size(305, 36)
        Me.pnlSIP.Visible = False
        '
        'imgIcon
        '
        Me.imgIcon.Images.Clear()
        Me.imgIcon.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Icon))
        Me.imgIcon.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Icon))
        Me.imgIcon.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Icon))
        Me.imgIcon.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Icon))
        Me.imgIcon.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Icon))
        Me.imgIcon.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Icon))
        Me.imgIcon.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Icon))
        '
        'toolMain
        '
        Me.toolMain.Buttons.Add(Me.toolSep1)
        Me.toolMain.Buttons.Add(Me.toolNew)
        Me.toolMain.Buttons.Add(Me.toolOpen)
        Me.toolMain.Buttons.Add(Me.toolSave)
        Me.toolMain.Buttons.Add(Me.toolSep2)
        Me.toolMain.Buttons.Add(Me.toolTrans)
        Me.toolMain.Buttons.Add(Me.toolSep3)
        Me.toolMain.Buttons.Add(Me.toolCut)
        Me.toolMain.Buttons.Add(Me.toolCopy)
        Me.toolMain.Buttons.Add(Me.toolPaste)
        Me.toolMain.ImageList = Me.imgIcon
        Me.toolMain.Name = "toolMain"
        '
        'toolSep1
        '
        Me.toolSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolNew
        '
        Me.toolNew.ImageIndex = 0
        Me.toolNew.ToolTipText = "신규"
        '
        'toolOpen
        '
        Me.toolOpen.ImageIndex = 1
        Me.toolOpen.ToolTipText = "열기"
        '
        'toolSave
        '
        Me.toolSave.ImageIndex = 2
        Me.toolSave.ToolTipText = "저장"
        '
        'toolSep2
        '
        Me.toolSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolTrans
        '
        Me.toolTrans.ImageIndex = 3
        Me.toolTrans.ToolTipText = "번역"
        '
        'toolSep3
        '
        Me.toolSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolCut
        '
        Me.toolCut.ImageIndex = 4
        Me.toolCut.ToolTipText = "잘라내기"
        '
        'toolCopy
        '
        Me.toolCopy.ImageIndex = 5
        Me.toolCopy.ToolTipText = "복사"
        '
        'toolPaste
        '
        Me.toolPaste.ImageIndex = 6
        Me.toolPaste.ToolTipText = "붙여넣기"
        '
        'InputPanel1
        '
        '
        'pnlEncoding
        '
        Me.pnlEncoding.Controls.Add(Me.btnEncClose)
        Me.pnlEncoding.Controls.Add(Me.btnEncApply)
        Me.pnlEncoding.Controls.Add(Me.cmbEncoding)
        Me.pnlEncoding.Controls.Add(Me.picBackEncoding)
        Me.pnlEncoding.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEncoding.Enabled = False
        Me.pnlEncoding.Location = New System.Drawing.Point(0, 300)
        Me.pnlEncoding.Name = "pnlEncoding"
        Me.pnlEncoding.Size = New System.Drawing.Size(305, 30)
        Me.pnlEncoding.Visible = False
        '
        'btnEncClose
        '
        Me.btnEncClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEncClose.Location = New System.Drawing.Point(265, 2)
        Me.btnEncClose.Name = "btnEncClose"
        Me.btnEncClose.Size = New System.Drawing.Size(37, 20)
        Me.btnEncClose.TabIndex = 3
        Me.btnEncClose.Text = "닫기"
        '
        'btnEncApply
        '
        Me.btnEncApply.Location = New System.Drawing.Point(223, 2)
        Me.btnEncApply.Name = "btnEncApply"
        Me.btnEncApply.Size = New System.Drawing.Size(39, 20)
        Me.btnEncApply.TabIndex = 1
        Me.btnEncApply.Text = "적용"
        '
        'cmbEncoding
        '
        Me.cmbEncoding.Location = New System.Drawing.Point(8, 3)
        Me.cmbEncoding.Name = "cmbEncoding"
        Me.cmbEncoding.Size = New System.Drawing.Size(209, 23)
        Me.cmbEncoding.TabIndex = 0
        '
        'picBackEncoding
        '
        Me.picBackEncoding.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picBackEncoding.Image = CType(resources.GetObject("picBackEncoding.Image"), System.Drawing.Image)
        Me.picBackEncoding.Location = New System.Drawing.Point(0, 0)
        Me.picBackEncoding.Name = "picBackEncoding"
        Me.picBackEncoding.Size = New System.Drawing.Size(305, 30)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = False
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(305, 502)
        Me.Controls.Add(Me.pnlDest)
        Me.Controls.Add(Me.pnlEncoding)
        Me.Controls.Add(Me.toolMain)
        Me.Controls.Add(Me.pnlSrc)
        Me.Controls.Add(Me.pnlFontOption)
        Me.Controls.Add(Me.pnlTransOption)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.pnlReplace)
        Me.Controls.Add(Me.pnlSIP)
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.Text = "QuickTrans v0.0.1 Alpha"
        Me.pnlSrc.ResumeLayout(False)
        Me.pnlDest.ResumeLayout(False)
        Me.pnlFontOption.ResumeLayout(False)
        Me.pnlTransOption.ResumeLayout(False)
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlReplace.ResumeLayout(False)
        Me.pnlEncoding.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents pnlSrc As System.Windows.Forms.Panel
    Friend WithEvents pnlDest As System.Windows.Forms.Panel
    Friend WithEvents pnlFontOption As System.Windows.Forms.Panel
    Friend WithEvents pnlTransOption As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents pnlReplace As System.Windows.Forms.Panel
    Friend WithEvents pnlSIP As System.Windows.Forms.Panel
    Friend WithEvents imgIcon As System.Windows.Forms.ImageList
    Friend WithEvents tbSrc As System.Windows.Forms.TextBox
    Friend WithEvents tbDest As System.Windows.Forms.TextBox
    Friend WithEvents toolMain As System.Windows.Forms.ToolBar
    Friend WithEvents cmbFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFont As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDest As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSrc As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEngine As System.Windows.Forms.ComboBox
    Friend WithEvents tbSearch As System.Windows.Forms.TextBox
    Friend WithEvents tbReplace As System.Windows.Forms.TextBox
    Friend WithEvents mnuFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSaveas As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWordwarp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolFont As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolTrans As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolSearch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolReplace As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTranslate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCloseAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents toolSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolTrans As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolCut As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolPaste As System.Windows.Forms.ToolBarButton
    Friend WithEvents picBold As System.Windows.Forms.PictureBox
    Friend WithEvents picWord As System.Windows.Forms.PictureBox
    Friend WithEvents picCase As System.Windows.Forms.PictureBox
    Friend WithEvents picNext As System.Windows.Forms.PictureBox
    Friend WithEvents picPrev As System.Windows.Forms.PictureBox
    Friend WithEvents picReplaceAll As System.Windows.Forms.PictureBox
    Friend WithEvents picReplace As System.Windows.Forms.PictureBox
    Friend WithEvents mnuToolDest As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents picBackFont As System.Windows.Forms.PictureBox
    Friend WithEvents picBackTrans As System.Windows.Forms.PictureBox
    Friend WithEvents picBackSearch As System.Windows.Forms.PictureBox
    Friend WithEvents picBackReplace As System.Windows.Forms.PictureBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenu
    Friend WithEvents pnlEncoding As System.Windows.Forms.Panel
    Friend WithEvents btnEncApply As System.Windows.Forms.Button
    Friend WithEvents cmbEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents picBackEncoding As System.Windows.Forms.PictureBox
    Friend WithEvents btnEncClose As System.Windows.Forms.Button
    Friend WithEvents mnuToolEncoding As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupTrans As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupUndo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem

End Class
