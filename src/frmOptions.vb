''' <summary>
''' Options dialog that copies the shared preferences in frmMain.clsPref into its controls on load
''' and writes them back when the form closes. The encoding list comes from frmOpen.sEncodingName,
''' and positions in it are converted to and from encoding values through frmOpen.GetEncodingIndex
''' and GetEncodingObj. The menu handlers set bCancel before calling Close, and the Closed handler
''' reads that flag to decide whether to save.
''' </summary>
Public Class frmOptions

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '                                                    클래스 변수 및 인스턴스
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

    Private bCancel As Boolean             '//취소 명령이 왔는지 검사.

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '                                                          폼 로드
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitEncodingCombo()

            ' The combo must be filled first, because the stored encoding is turned into a list
            ' position that must already exist as an item.
            cmbEncoding.SelectedIndex = frmOpen.GetEncodingIndex(frmMain.clsPref.EncodingValue)     '//기본값을 고른다.
            numWordWarp.Value = frmMain.clsPref.WordWarpLimit
            numTrans.Value = frmMain.clsPref.TransLimit
            ' Any close other than mnuCancel leaves this False, so closing by the window's own box
            ' also saves.
            bCancel = False
        Catch ex As Exception
            MsgBox("frmOptions_Load 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub InitEncodingCombo()
        Try
            Dim sEncoding As String

            ' Items are added in array order, so a combo index equals the array position that
            ' GetEncodingObj expects on close.
            For Each sEncoding In frmOpen.sEncodingName
                cmbEncoding.Items.Add(sEncoding)
            Next
        Catch ex As Exception
            MsgBox("InitEncodingCombo 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub frmOptions_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            If Not bCancel = True Then
                ' Values are read back from the controls only while the flag is False.
                frmMain.clsPref.EncodingValue = frmOpen.GetEncodingObj(cmbEncoding.SelectedIndex)
                frmMain.clsPref.WordWarpLimit = numWordWarp.Value
                frmMain.clsPref.TransLimit = numTrans.Value
            End If
        Catch ex As Exception
            MsgBox("frmOptions_Closed 에서 오류 발생." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub mnuApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuApply.Click
        bCancel = False
        ' The flag must be set before Close, since the Closed handler runs during this call.
        Me.Close()
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        bCancel = True
        Me.Close()
    End Sub
End Class
