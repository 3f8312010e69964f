' Lays out a form as a source text panel over a destination text panel, with a stack of tool
' panels: encoding, font, translation, find, replace and input-panel. Init must run before any
' other call. It stores the form, the panels and the input panel, lists the six tool panels, and
' picks pixel sizes from the form's AutoScaleDimensions. Each toggle method shows or hides a panel
' and then calls Resize. Resize sizes the source panel from the destination height, then the
' destination from the new source height, then the children of each tool panel. Only enabled tool
' panels take height from the text panels, and the destination and font/translation toggles save
' their state in the preferences on frmMain.
Imports System.Windows.Forms
Imports Microsoft.WindowsCE.Forms

Public Class clsFormControl

    ''' <summary>
    ''' The form whose ClientSize and visible top-docked controls bound the whole layout.
    ''' </summary>
    Private frmBase As Form
    Private panelSrc, panelDest, panelEncoding, panelFontOption, panelTransOption, panelFind, panelReplace, panelSIP As Panel
    Private sipPanel As InputPanel
    ''' <summary>
    ''' Set once in Init: the tool panel height, the side of each square picture button, and the Top
    ''' of every child in a tool panel.
    ''' </summary>
    Private nPnlHeight, nPicHeight, nMargin As Int32
    ''' <summary>
    ''' Holds the six tool panels that getToolHeight adds up. Call Init only once: a second call
    ''' adds all six again, and each would then be counted twice.
    ''' </summary>
    Private listToolPanel As New ArrayList

    ''' <summary>
    ''' The ByRef parameters are only read here. The class keeps the references, so later changes to
    ''' the panels come from resizing these same objects.
    ''' </summary>
    Public Sub Init(ByRef frmTarget As Form, ByRef pnlSrc As Panel, ByRef pnlDest As Panel, ByRef pnlEncoding As Panel, ByRef pnlFontOption As Panel, ByRef pnlTransOption As Panel, ByRef pnlFind As Panel, ByRef pnlReplace As Panel, ByRef pnlSIP As Panel, ByRef SIP As InputPanel)
        frmBase = frmTarget
        panelSrc = pnlSrc
        panelDest = pnlDest
        panelEncoding = pnlEncoding
        panelFontOption = pnlFontOption
        panelTransOption = pnlTransOption
        panelFind = pnlFind
        panelReplace = pnlReplace
        panelSIP = pnlSIP
        sipPanel = SIP

        listToolPanel.Add(panelEncoding)
        listToolPanel.Add(panelFontOption)
        listToolPanel.Add(panelTransOption)
        listToolPanel.Add(panelFind)
        listToolPanel.Add(panelReplace)
        listToolPanel.Add(panelSIP)

        ' Below 192 the small sizes apply (22, 20, 1); otherwise they are doubled (44, 40, 2). For
        ' example, a width of 96 gives 22-pixel tool panels and 192 gives 44.
        If (frmBase.AutoScaleDimensions.Width < 192) Then
            nPnlHeight = 22
            nPicHeight = 20
            nMargin = 1
        Else
            nPnlHeight = 44
            nPicHeight = 40
            nMargin = 2
        End If

        ' Only five tool panels get a fixed height; the input-panel strip takes its height from
        ' the input panel's bounds in ResizeSIP.
        pnlEncoding.Height = nPnlHeight
        pnlFontOption.Height = nPnlHeight
        panelTransOption.Height = nPnlHeight
        panelFind.Height = nPnlHeight
        panelReplace.Height = nPnlHeight

    End Sub

    ''' <summary>
    ''' The order matters: ResizeSrc reads the destination panel's current height, and ResizeDest
    ''' then fills what the new source height leaves.
    ''' </summary>
    Public Sub Resize()
        ResizeSrc()
        ResizeDest()
        ResizeEncoding()
        ResizeFontOption()
        ResizeTransOption()
        ResizeFind()
        ResizeReplace()
        ResizeSIP()
    End Sub

    ''' <summary>
    ''' Treats nY as the new bottom edge of the source panel; does nothing while the destination is
    ''' hidden. Example: Top 26 and nY 200 make the source 172 and the destination the rest less 1.
    ''' Resize then sets the source to 168 at margin 5, and the destination keeps its height.
    ''' </summary>
    Public Sub DynamicResize(ByVal nY As Int32)
        If (panelDest.Enabled) Then
            panelSrc.Height = (nY - panelSrc.Top - 2)      ' estimated tool height.
            panelDest.Height = getFormHeight() - panelSrc.Height - getToolHeight() - 1
            Resize()
        End If
    End Sub

    '  ======= Resize each control. =======
    Public Sub ResizeSrc()
        ' The space left after the destination panel, the enabled tools and the gap. With the
        ' destination hidden both are 0, so the source fills everything. Example: 268 - 100 - 44 -
        ' 5 = 119.
        Dim nHeight As Int32 = getFormHeight() - getDestHeight() - getToolHeight() - getMargin()

        With panelSrc
            ' Puts the source panel directly below the visible top-docked controls.
            .Top = frmBase.ClientSize.Height - getFormHeight()
            .Left = 0
            .Width = frmBase.ClientSize.Width
            ' The source never gets shorter than 20 pixels, even when the other panels already use
            ' the space.
            If (nHeight < 20) Then
                .Height = 20
            Else
                .Height = nHeight
            End If
        End With

        ' Requires the panel to have a child; its first child is inset one pixel on each side.
        With panelSrc.Controls(0)
            .Top = 1
            .Left = 1
            .Width = panelSrc.Width - 2
            .Height = panelSrc.Height - 2
        End With
    End Sub
    ''' <summary>
    ''' Checks Enabled, not Visible, so a panel counts only while its toggle state is on.
    ''' </summary>
    Private Function getToolHeight() As Int32
        Dim nHeight As Int32 = 0
        For Each shownPanel As Panel In listToolPanel
            If shownPanel.Enabled Then
                nHeight += shownPanel.Height
            End If
        Next
        Return nHeight
    End Function
    ''' <summary>
    ''' The height the panels share. On the device the menu and the toolbar sit in the menu bar, so
    ''' that is the form's height; here the menu is outside the client area and the toolbar docks at
    ''' its top.
    ''' </summary>
    Private Function getFormHeight() As Int32
        Dim nHeight As Int32 = frmBase.ClientSize.Height
        For Each ctrl As Control In frmBase.Controls
            If ctrl.Dock = DockStyle.Top And ctrl.Visible Then nHeight -= ctrl.Height
        Next
        Return nHeight
    End Function
    ''' <summary>
    ''' Returns 0 while hidden, so ResizeSrc gives the whole space to the source.
    ''' </summary>
    Private Function getDestHeight() As Int32
        If (panelDest.Enabled) Then Return panelDest.Height
        Return 0
    End Function
    ''' <summary>
    ''' The gap between source and destination is 5 or 8 pixels by the same 192 test, and 0 when the
    ''' destination is hidden.
    ''' </summary>
    Private Function getMargin() As Int32
        If Not panelDest.Enabled Then
            Return 0
        Else
            If (frmBase.AutoScaleDimensions.Width < 192) Then
                Return 5
            Else
                Return 8
            End If
        End If
    End Function

    ''' <summary>
    ''' Not floored: if the source hit its 20-pixel minimum, this height is whatever remains. Only
    ''' Height is set here.
    ''' </summary>
    Public Sub ResizeDest()
        With panelDest
            .Height = getFormHeight() - panelSrc.Height - getToolHeight() - getMargin()
        End With

        With panelDest.Controls(0)
            .Top = 1
            .Left = 1
            .Width = panelDest.Width - 2
            .Height = panelDest.Height - 2
        End With
    End Sub

    ''' <summary>
    ''' Copies the input panel's Enabled state instead of flipping it, so repeated calls leave the
    ''' same state. Resize then lets ResizeSIP take the input panel's height.
    ''' </summary>
    Public Sub TogleSIP()
        With panelSIP
            .Enabled = sipPanel.Enabled
            .Visible = sipPanel.Enabled
        End With
        Resize()
    End Sub
    ''' <summary>
    ''' Saves the destination height before hiding and restores it on showing. The DestHeight getter
    ''' defaults to 100 and floors at 20. The preferences are reached through the frmMain default
    ''' instance, not frmBase. Returns the new shown state.
    ''' </summary>
    Public Function TogleDest()
        Dim bEnable As Boolean = panelDest.Enabled
        If bEnable Then
            My.Forms.frmMain.clsPref.DestHeight = My.Forms.frmMain.pnlDest.Height
            With panelDest
                .Enabled = False
                .Visible = False
            End With
            bEnable = False
        Else
            With panelDest
                .Height = My.Forms.frmMain.clsPref.DestHeight
                .Enabled = True
                .Visible = True
            End With
            bEnable = True
        End If

        My.Forms.frmMain.clsPref.ToolDest = bEnable
        Resize()

        Return bEnable
    End Function

    ''' <summary>
    ''' Unlike the font and translation toggles, this does not record the state in preferences.
    ''' </summary>
    Public Function TogleEncoding() As Boolean
        Return TogleTool(panelEncoding)
    End Function
    Public Function TogleFont() As Boolean
        Dim bEnable As Boolean = TogleTool(panelFontOption)
        My.Forms.frmMain.clsPref.ToolFont = bEnable
        Return bEnable
    End Function
    Public Function TogleTrans() As Boolean
        Dim bEnable As Boolean = TogleTool(panelTransOption)
        My.Forms.frmMain.clsPref.ToolTrans = bEnable
        Return bEnable
    End Function
    ''' <summary>
    ''' Cycles through find-only, find-plus-replace and none. Find closes only when it is shown
    ''' alone; from either other state it goes to find-only and hides replace. The menu checks
    ''' mirror the result.
    ''' </summary>
    Public Function TogleFind(ByRef mnuFind As MenuItem, ByRef mnuReplace As MenuItem) As Boolean
        If panelFind.Enabled And (Not panelReplace.Enabled) Then
            With panelFind
                .Enabled = False
                .Visible = False
            End With
            mnuFind.Checked = False
            mnuReplace.Checked = False
        Else
            With panelFind
                .Enabled = True
                .Visible = True
            End With
            With panelReplace
                .Enabled = False
                .Visible = False
            End With
            mnuFind.Checked = True
            mnuReplace.Checked = False
        End If
        Resize()
        Return panelFind.Enabled
    End Function
    ''' <summary>
    ''' Replace is never shown without find: showing replace shows both, and hiding it hides both.
    ''' </summary>
    Public Function TogleReplace(ByRef mnuFind As MenuItem, ByRef mnuReplace As MenuItem) As Boolean
        If panelReplace.Enabled Then
            With panelFind
                .Enabled = False
                .Visible = False
            End With
            With panelReplace
                .Enabled = False
                .Visible = False
            End With
            mnuFind.Checked = False
            mnuReplace.Checked = False
        Else
            With panelFind
                .Enabled = True
                .Visible = True
            End With
            With panelReplace
                .Enabled = True
                .Visible = True
            End With
            mnuFind.Checked = False
            mnuReplace.Checked = True
        End If
        Resize()
        Return panelReplace.Enabled
    End Function
    

    ''' <summary>
    ''' Enabled and Visible are flipped separately, so they stay matched only while they start
    ''' equal, as every toggle here keeps them.
    ''' </summary>
    Private Function TogleTool(ByRef pnlTarget As Panel) As Boolean
        With pnlTarget
            .Enabled = Not .Enabled
            .Visible = Not .Visible
        End With
        Resize()
        Return pnlTarget.Enabled
    End Function

    ''' <summary>
    ''' Each of the three names must exist in the panel, since a Nothing result would fail on its
    ''' first property. At small scale with width 240, the combo is 149 wide, Apply starts at 156,
    ''' and Close at 199.
    ''' </summary>
    Private Sub ResizeEncoding()
        Dim cmbEncoding As Control = GetSubControl(panelEncoding, "cmbEncoding")
        Dim btnApply As Control = GetSubControl(panelEncoding, "btnEncApply")
        Dim btnClose As Control = GetSubControl(panelEncoding, "btnEncClose")

        Dim oButtonWidth, oMargin As Int32
        If (frmBase.AutoScaleDimensions.Width < 192) Then
            oButtonWidth = 37
            oMargin = 5
        Else
            oButtonWidth = 74
            oMargin = 5
        End If

        With cmbEncoding
            .Top = nMargin
            .Left = 2
            .Width = panelEncoding.Width - oButtonWidth * 2 - oMargin * 3 - 2
        End With
        With btnApply
            .Top = nMargin
            .Left = panelEncoding.Width - oButtonWidth * 2 - oMargin * 2
            .Width = oButtonWidth

        End With
        With btnClose
            .Top = nMargin
            .Left = panelEncoding.Width - oButtonWidth - oMargin + 1
            .Width = oButtonWidth

        End With
    End Sub

    ''' <summary>
    ''' Children are matched by name, ignoring case; any other child only gets its Top. Width 240 at
    ''' small scale gives cmbFont 139 wide, cmbFontSize at 145 and 67 wide, and picBold at 216.
    ''' Double results are rounded on assignment.
    ''' </summary>
    Private Sub ResizeFontOption()
        Dim cmbTarget As Control
        For Each cmbTarget In panelFontOption.Controls
            cmbTarget.Top = nMargin

            Select Case cmbTarget.Name.ToLower
                Case Is = "cmbFont".ToLower
                    cmbTarget.Left = 2
                    cmbTarget.Width = panelFontOption.Width - panelFontOption.Width * 0.3 - nPicHeight - 9
                Case Is = "cmbFontSize".ToLower
                    cmbTarget.Left = panelFontOption.Width - panelFontOption.Width * 0.3 - nPicHeight - 3
                    cmbTarget.Width = panelFontOption.Width * 0.3 - 5
                Case Is = "picBold".ToLower
                    cmbTarget.Left = panelFontOption.Width - nPicHeight - 4
                    cmbTarget.Height = nPicHeight
                    cmbTarget.Width = nPicHeight
            End Select
        Next
    End Sub

    ''' <summary>
    ''' The engine combo gets about 30% of the width, and source and target 35% each. Width 240
    ''' gives the engine 66 wide, cmbSrc at 72 and cmbDest at 156, both 80 wide.
    ''' </summary>
    Private Sub ResizeTransOption()
        Dim cmbTarget As Control
        For Each cmbTarget In panelTransOption.Controls
            cmbTarget.Top = nMargin

            Select Case cmbTarget.Name.ToLower
                Case Is = "cmbEngine".ToLower
                    cmbTarget.Left = 2
                    cmbTarget.Width = panelTransOption.Width - panelTransOption.Width * 0.35 * 2 - 6
                Case Is = "cmbSrc".ToLower
                    cmbTarget.Left = panelTransOption.Width - panelTransOption.Width * 0.35 * 2
                    cmbTarget.Width = panelTransOption.Width * 0.35 - 4
                Case Is = "cmbDest".ToLower
                    cmbTarget.Left = panelTransOption.Width - panelTransOption.Width * 0.35
                    cmbTarget.Width = panelTransOption.Width * 0.35 - 4
            End Select
        Next
    End Sub

    ''' <summary>
    ''' picPrev sits at the left and three buttons step in from the right edge by nPnlHeight, with
    ''' the search box between them. Width 240 at small scale puts tbSearch at 24, 146 wide, and the
    ''' buttons at 174, 196 and 218.
    ''' </summary>
    Private Sub ResizeFind()
        Dim ctrlPanel As Control
        For Each ctrlPanel In panelFind.Controls
            ctrlPanel.Top = nMargin
            Select Case ctrlPanel.Name.ToLower
                Case Is = "picPrev".ToLower
                    ctrlPanel.Left = 2
                    ctrlPanel.Height = nPicHeight
                    ctrlPanel.Width = nPicHeight
                Case Is = "tbSearch".ToLower
                    ' At small scale the text box is placed flush with the panel top instead of
                    ' one pixel down.
                    If nMargin = 1 Then ctrlPanel.Top = 0
                    ctrlPanel.Left = nPnlHeight - 2 + 4
                    ctrlPanel.Width = panelFind.Width - nPnlHeight * 4 - 6
                Case Is = "picNext".ToLower
                    ctrlPanel.Left = panelFind.Width - nPnlHeight * 3
                    ctrlPanel.Height = nPicHeight
                    ctrlPanel.Width = nPicHeight
                Case Is = "picCase".ToLower
                    ctrlPanel.Left = panelFind.Width - nPnlHeight * 2
                    ctrlPanel.Height = nPicHeight
                    ctrlPanel.Width = nPicHeight
                Case Is = "picWord".ToLower
                    ctrlPanel.Left = panelFind.Width - nPnlHeight
                    ctrlPanel.Height = nPicHeight
                    ctrlPanel.Width = nPicHeight
            End Select
        Next
    End Sub
    ''' <summary>
    ''' The replace box starts at the left, and two buttons sit at the right in nPnlHeight steps.
    ''' Width 240 at small scale makes tbReplace 190 wide.
    ''' </summary>
    Private Sub ResizeReplace()
        Dim ctrlPanel As Control
        For Each ctrlPanel In panelReplace.Controls
            ctrlPanel.Top = nMargin
            Select Case ctrlPanel.Name.ToLower
                Case Is = "tbReplace".ToLower
                    If nMargin = 1 Then ctrlPanel.Top = 0
                    ctrlPanel.Left = 2
                    ctrlPanel.Width = panelReplace.Width - nPnlHeight * 2 - 6
                Case Is = "picReplace".ToLower
                    ctrlPanel.Left = panelFind.Width - nPnlHeight * 2
                    ctrlPanel.Height = nPicHeight
                    ctrlPanel.Width = nPicHeight
                Case Is = "picReplaceAll".ToLower
                    ctrlPanel.Left = panelFind.Width - nPnlHeight
                    ctrlPanel.Height = nPicHeight
                    ctrlPanel.Width = nPicHeight
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Tracks the input panel's height even while the strip is hidden; a hidden strip is still left
    ''' out of getToolHeight because it is disabled.
    ''' </summary>
    Private Sub ResizeSIP()
        panelSIP.Height = sipPanel.Bounds.Height
    End Sub

    ''' <summary>
    ''' Compares names ignoring case, returns the first match, and returns Nothing when no child has
    ''' the name.
    ''' </summary>
    Private Function GetSubControl(ByRef pnlInput As Panel, ByVal sControlName As String) As Control
        Dim subControl As Control
        For Each subControl In pnlInput.Controls
            If sControlName.ToLower = subControl.Name.ToLower Then
                Return subControl
            End If
        Next
        Return Nothing
    End Function

End Class
